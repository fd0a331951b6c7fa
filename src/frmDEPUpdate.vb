''' <summary>
''' A Windows Forms dialog that reports item, class, UPC, price and customer file loads to the user,
''' both as modal message boxes and as lines appended to the rtbNotes rich text box. On load it runs
''' LoadFilesInGrid and shows the stored error text if that returns False. LoadItems, LoadScans,
''' LoadPrice and LoadCusts each post a "please wait" note, set a wait cursor on btnUpdate and build
''' a FileInfo from a path held in ObjSettings. On success they report either as a message box or a
''' note line, chosen by pblnDisplayMessage. On an exception they store the text in mstrError, log
''' it under code 500 and show it as an error, and a Finally block restores the arrow cursor.
''' LoadItems calls LoadClasses and picks its success wording from that result, and mstrError is the
''' shared slot through which every method passes its failure text to the caller.
''' </summary>
Public Class frmDEPUpdate

    Private mblnDebug As Boolean = False
    ''' <summary>
    ''' Holds the last exception message. Catch blocks write it and frmDEPUpdate_Load reads it after
    ''' a False result to build its combined message.
    ''' </summary>
    Private mstrError As String = ""

    Private Sub frmDEPUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' LoadFilesInGrid returns False only from its catch, after filling mstrError, so the
            ' thrown text reads "Problem loading files: " plus that inner message. The catch below
            ' then overwrites mstrError with the combined text and shows it with color 0, as a
            ' plain message.
            If Not (LoadFilesInGrid()) Then
                Throw New Exception("Problem loading files: " & mstrError)
            End If
        Catch ex As Exception
            mstrError = ex.Message
            strMessageBox(mstrError, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless an exception reaches its catch, in which case mstrError is set before
    ''' False is returned, as the Load handler expects.
    ''' </summary>
    Private Function LoadFilesInGrid() As Boolean

        Try

            'default to good
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' With pblnDisplayMessage True (the default) success is shown in a modal MsgBox that is also
    ''' logged to the notes. With False it is only appended as a note line.
    ''' </summary>
    Private Function LoadItems(Optional ByVal pblnDisplayMessage As Boolean = True) As Boolean

        Dim objFile As IO.FileInfo
        Dim objRemoteFile As IO.FileInfo

        Try

            'default to bad
            LoadItems = False

            Call strMessage("Downloading item file... please wait.", 0)
            btnUpdate.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Exceptions from building the FileInfo stop in this inner Try and never reach the
            ' outer handler, so they cannot make the function return False.
            Try
                objFile = New IO.FileInfo(ObjSettings.StrItemPathFile)
            Catch ex As Exception

            End Try

            'Get the classes
            If LoadClasses() Then
                If pblnDisplayMessage Then
                    Call strMessageBox("Item and Class files updated.", 0)
                Else
                    Call strMessage("Item and Class files updated.", 0)
                End If
            Else
                If pblnDisplayMessage Then
                    Call strMessageBox("Item file updated.", 0)
                Else
                    Call strMessage("Item file updated.", 0)
                End If
            End If
            'OK
            LoadItems = True

        Catch ex As Exception
            ' The error text reaches the notes twice: once as "Item file update failed. <msg>" and
            ' again as "Error : <msg>" from the message box call with color 1.
            mstrError = ex.Message
            Call strMessage("Item file update failed. " & mstrError, 0)
            ObjEvents.WriteToLog(500, "Summary - Item Update : " & mstrError)
            Call strMessageBox(mstrError, 1)
            LoadItems = False
        Finally
            ' Finally runs on success and failure alike, so the cursor never stays on WaitCursor.
            btnUpdate.Cursor = System.Windows.Forms.Cursors.Arrow
            objFile = Nothing
            objRemoteFile = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Posts no notes and no cursor change. Failure is signalled only through the False return and
    ''' mstrError.
    ''' </summary>
    Private Function LoadClasses(Optional ByVal pblnDisplayMessage As Boolean = True) As Boolean

        Dim objFile As IO.FileInfo
        Dim objRemoteFile As IO.FileInfo

        Try

            'default to bad
            LoadClasses = False

            ' A fresh ClsDEPClasses replaces the collection only when one already exists. If
            ' ObjClasses is Nothing it stays Nothing.
            If ObjSettings.ObjClasses IsNot Nothing Then
                ObjSettings.ObjClasses = Nothing
                ObjSettings.ObjClasses = New ClsDEPClasses
            End If

            Try
                objFile = New IO.FileInfo(ObjSettings.StrClassPathFile)
            Catch ex As Exception

            End Try

            'OK
            LoadClasses = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadClasses = False
        Finally
            objFile = Nothing
            objRemoteFile = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Follows the LoadItems pattern for ObjSettings.StrScanPathFile. Its failure note omits the
    ''' message, which then appears only in the "Error : " line.
    ''' </summary>
    Private Function LoadScans(Optional ByVal pblnDisplayMessage As Boolean = True) As Boolean

        Dim objFile As IO.FileInfo
        Dim objRemoteFile As IO.FileInfo

        Try

            'default to bad
            LoadScans = False

            Call strMessage("Downloading UPC file... please wait.", 0)
            btnUpdate.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                objFile = New IO.FileInfo(ObjSettings.StrScanPathFile)

            Catch ex As Exception

            End Try

            If pblnDisplayMessage Then
                Call strMessageBox("UPC file updated.", 0)
            Else
                Call strMessage("UPC file updated.", 0)
            End If

            'OK
            LoadScans = True

        Catch ex As Exception
            mstrError = ex.Message
            Call strMessage("UPC file update failed.", 0)
            ObjEvents.WriteToLog(500, "Summary - UPCUpdate : " & mstrError)
            Call strMessageBox(mstrError, 1)
            LoadScans = False
        Finally
            btnUpdate.Cursor = System.Windows.Forms.Cursors.Arrow
            objFile = Nothing
            objRemoteFile = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Same pattern for ObjSettings.StrPricePathFile, reporting "Price file updated." on success.
    ''' </summary>
    Private Function LoadPrice(Optional ByVal pblnDisplayMessage As Boolean = True) As Boolean

        Dim objFile As IO.FileInfo
        Dim objRemoteFile As IO.FileInfo

        Try

            'default to bad
            LoadPrice = False

            Call strMessage("Downloading Price file... please wait.", 0)
            btnUpdate.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                objFile = New IO.FileInfo(ObjSettings.StrPricePathFile)

            Catch ex As Exception

            End Try


            If pblnDisplayMessage Then
                Call strMessageBox("Price file updated.", 0)
            Else
                Call strMessage("Price file updated.", 0)
            End If

            'OK
            LoadPrice = True

        Catch ex As Exception
            mstrError = ex.Message
            Call strMessage("Price file update failed.", 0)
            ObjEvents.WriteToLog(500, "Summary - PriceUpdate : " & mstrError)
            Call strMessageBox(mstrError, 1)
            LoadPrice = False
        Finally
            btnUpdate.Cursor = System.Windows.Forms.Cursors.Arrow
            objFile = Nothing
            objRemoteFile = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Same pattern for ObjSettings.StrCustomerPathFile. The ClsDEPCustomers instance is local and
    ''' goes out of scope when the function ends.
    ''' </summary>
    Private Function LoadCusts(Optional ByVal pblnDisplayMessage As Boolean = True) As Boolean

        Dim objFile As IO.FileInfo
        Dim objRemoteFile As IO.FileInfo

        Try

            'default to bad
            LoadCusts = False

            Dim objDep As New ClsDEPCustomers

            Call strMessage("Downloading file... please wait.", 0)
            btnUpdate.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                objFile = New IO.FileInfo(ObjSettings.StrCustomerPathFile)
            Catch ex As Exception

            End Try

            If pblnDisplayMessage Then
                Call strMessageBox("Customer file updated.", 0)
            Else
                Call strMessage("Customer file updated.", 0)
            End If

            'OK
            LoadCusts = True

        Catch ex As Exception
            mstrError = ex.Message
            Call strMessage("Customer file update failed.", 0)
            ObjEvents.WriteToLog(500, "Summary - Customer Update : " & mstrError)
            Call strMessageBox(mstrError, 1)
            LoadCusts = False
        Finally
            btnUpdate.Cursor = System.Windows.Forms.Cursors.Arrow
            objFile = Nothing
            objRemoteFile = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Its only statement sets False, so every call returns False and pblnDisplayMessage is not
    ''' read.
    ''' </summary>
    Private Function UpdateDOCompanyInfo(Optional ByVal pblnDisplayMessage As Boolean = True) As Boolean

        'default to bad
        UpdateDOCompanyInfo = False

    End Function

    Private Sub InitLog()
        Try
            ' Resets the notes to a single line break, so later appended messages start on the
            ' second line.
            rtbNotes.Text = vbCrLf
        Catch ex As Exception
            mstrError = ex.Message

            Call strMessageBox(mstrError, 1)
        End Try
    End Sub

    'the color as integer.  00 = black, otherwise error = red
    Private Sub strMessage(ByVal pstrMessage As String, Optional pintColor As Integer = 00)
        ' A positive pintColor prefixes the text with "Error : ". For example, strMessage("x", 1)
        ' appends "Error : x" plus CrLf, while strMessage("x") appends "x" plus CrLf.
        Dim blackColor = Drawing.Color.Black
        Dim objtext As RichTextBox

        If pintColor > 0 Then
            Dim color = Drawing.Color.Red
            ' A message that is empty or only whitespace after Trim adds nothing to the notes.
            If pstrMessage.Trim.Length > 0 Then
                Try
                    With rtbNotes
                        objtext = rtbNotes
                        ' The &= assignment rebuilds the whole Text string on every call, and any
                        ' exception here is swallowed so logging cannot break the caller.
                        rtbNotes.Text &= "Error : " & pstrMessage & vbCrLf
                    End With
                Catch ex As Exception

                End Try
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                Try
                    With rtbNotes
                        objtext = rtbNotes
                        rtbNotes.Text &= pstrMessage & vbCrLf
                    End With
                Catch ex As Exception

                End Try
            End If

        End If

    End Sub
    'the color as integer.  00 = black, otherwise error = red
    Private Sub strMessageBox(ByVal pstrMessage As String, Optional pintColor As Integer = 00)
        Dim blackColor = Drawing.Color.Black
        Dim objtext As RichTextBox

        ' Blank messages exit before any dialog is shown or any note is written.
        If pstrMessage.Trim.Length = 0 Then Exit Sub

        If pintColor > 0 Then
            ' Both branches use the Information icon, and only the title and the "Error : " note
            ' prefix differ by pintColor.
            MsgBox(pstrMessage, MsgBoxStyle.Information, "CALRODOR Express - Error")
            Try
                With rtbNotes
                    objtext = rtbNotes
                    rtbNotes.Text &= "Error : " & pstrMessage & vbCrLf
                End With
            Catch ex As Exception

            End Try
        Else
            MsgBox(pstrMessage, MsgBoxStyle.Information, "CALRODOR Express - Message")
            Try
                With rtbNotes
                    objtext = rtbNotes
                    rtbNotes.Text &= pstrMessage & vbCrLf
                End With
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub InitTabletEvents()
        Try
            If ObjSettings.BlnScreenRotate Then
                ' The handler is attached to the process-wide SystemEvents event only when
                ' BlnScreenRotate is set in ObjSettings.
                AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
            End If
        Catch ex As Exception
            mstrError = ex.Message

            Call strMessageBox(mstrError, 1)
        End Try

    End Sub
    Private Sub DetectScreenRotation(sender As Object, e As System.EventArgs)

        ' Screen.GetBounds with a rectangle returns the bounds of the display containing it, here
        ' the primary screen.
        Dim newBounds = Screen.GetBounds(Screen.PrimaryScreen.Bounds)

    End Sub


End Class
