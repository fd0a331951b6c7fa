' Drives the order edit form's status messages, battery indicator, category colour shortcuts and
' its send, template and catalog buttons. StrMessage and StrMessageBox are the shared output
' paths: some handlers route caught errors to the status label through StrMessage, the send and
' template buttons show them in message boxes, and the colour buttons discard them. Each colour
' button passes a fixed colour name to SetPH, which turns it into an index in cboCategories.
' Sending runs in a fixed order: save, version check, account activation, empty-order check,
' confirmation, then the send itself, a counter update, saving settings and closing the form.
Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    'this function will change the battery alert icon according to the battery life of the device
    Private Sub CheckBatteryLife()
        Try
            ' A negative reading from CheckBatteryPercent means no battery and hides both icon and
            ' label. Readings 0 to 19 show in red, 20 to 99 in green, and 100 or more hides them
            ' again with the text fixed at 100%. For example, 15 gives a red "Battery: 15%". So
            ' CheckBatteryLife makes picAutoSave visible only for readings from 0 to 99.
            Dim intPercent As Integer = CheckBatteryPercent()
            If intPercent < 0 Then
                picAutoSave.Visible = False
                lblBattery.Visible = False
                lblBattery.ForeColor = Color.Black
                lblBattery.Text = "Battery: None"
            ElseIf intPercent < 20 Then
                picAutoSave.Visible = True
                lblBattery.Visible = True
                lblBattery.ForeColor = Color.Red
                lblBattery.Text = "Battery: " & intPercent & "%"
            ElseIf intPercent < 100 Then
                picAutoSave.Visible = True
                lblBattery.Visible = True
                lblBattery.ForeColor = Color.Green
                lblBattery.Text = "Battery: " & intPercent & "%"
            Else
                picAutoSave.Visible = False
                lblBattery.Visible = False
                lblBattery.ForeColor = Color.Black
                lblBattery.Text = "Battery: 100%"
            End If
        Catch ex As Exception
            StrMessage(ex.Message)
        End Try
    End Sub

    Private Sub PicAutoSave_DoubleClick(sender As System.Object, e As System.EventArgs) Handles picAutoSave.DoubleClick
        Try
            ' Shows whatever strBatteryMessage holds at the moment of the double-click; any error
            ' is discarded.
            MsgBox(strBatteryMessage)
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' A pintColor above zero adds the "Error : " prefix. A blank or whitespace message with colour 0
    ''' clears the label.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        ' The colour is applied on every call even when the text is not changed, so an error call
        ' with a blank message keeps the previous text but turns it red.
        Dim clrMessage As Color = Color.Black

        If pintColor > 0 Then
            clrMessage = Color.Red
            'display message
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
            End If

        Else
            'display message
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = pstrMessage
            Else
                lblMessage.Text = ""
            End If
        End If
        lblMessage.ForeColor = clrMessage
    End Sub

    'this function will display a message in a messagebox and a status label
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)

        ' A blank or whitespace message returns without touching the label or showing a box. Both
        ' branches use the Information icon; only the label prefix and the title suffix mark an
        ' error.
        If pstrMessage.Trim.Length <> 0 Then
            If pintColor > 0 Then
                'display message
                lblMessage.Text = "Error : " & pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
            Else
                lblMessage.Text = pstrMessage
                'display message
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
            End If
        End If
    End Sub

    Private Sub SetPH(ByVal pstrColor As String)
        ' Any exception in this method is discarded, so the colour buttons give no feedback when a
        ' selection cannot be made.
        Try
            'determine how many selections the list has
            Dim IntListCount As Integer = Me.cboCategories.Items.Count

            Dim strDefault As String = "0086,0270,0400,0497,0748,1190,1460,4501"
            Dim aryCodes() As String = strDefault.Split(",")

            'get list items based on categories if applicable
            Dim intDefaultWhite As Integer
            Dim intDefaultPink As Integer
            Dim intDefaultYellow As Integer
            Dim intDefaultGreen As Integer
            Dim intDefaultTan As Integer
            Dim intDefaultBlue As Integer
            Dim intDefaultGray As Integer
            Dim intDefaultOrange As Integer
            Dim intDefaultPurple As Integer

            'Hard coded for now
            If ObjSettings.ObjAuthServer.StrCompany = "JALRANIA" Then
                ' For this company value, each colour is found as the first list item starting
                ' with its code, in order pink through purple. FindString returns -1 when nothing
                ' matches, and assigning -1 to SelectedIndex clears the selection. White is always
                ' the first item.
                strDefault = "0086,0270,0400,0497,0748,1190,1460,4501"
                aryCodes = strDefault.Split(",")
                intDefaultWhite = 0
                intDefaultPink = Me.cboCategories.FindString(aryCodes(0))  'aryCodes(0) = Pink = 0086
                intDefaultYellow = Me.cboCategories.FindString(aryCodes(1))  'aryCodes(1) = Yellow = 0270
                intDefaultGreen = Me.cboCategories.FindString(aryCodes(2))  'aryCodes(2) = Green = 0400
                intDefaultTan = Me.cboCategories.FindString(aryCodes(3))  'aryCodes(3) = Tan 
                intDefaultBlue = Me.cboCategories.FindString(aryCodes(4))  'aryCodes(4) = Blue
                intDefaultGray = Me.cboCategories.FindString(aryCodes(5)) 'aryCodes(5) = Gray
                intDefaultOrange = Me.cboCategories.FindString(aryCodes(6)) 'aryCodes(6) = Orange = 1460
                intDefaultPurple = Me.cboCategories.FindString(aryCodes(7)) 'aryCodes(7) = Purple = 4501

                'If the code is not found, fall back to an index near the end of the list
                If intDefaultPurple < 0 Then
                    ' Only purple has a fallback: it points 18 items before the end of the list.
                    intDefaultPurple = Me.cboCategories.Items.Count - 18
                End If
            Else
                ' Otherwise the list is split into eight equal steps. The division yields a Double
                ' that is rounded to Integer on assignment, with banker's rounding at .5. With 20
                ' items the step is 2.5, rounded to 2, giving pink 2, yellow 4 and so on up to
                ' purple 16.
                Dim intQuarter As Integer = intListCount / 8

                intDefaultWhite = 0
                intDefaultPink = intDefaultWhite + intQuarter
                intDefaultYellow = intDefaultPink + intQuarter
                intDefaultGreen = intDefaultYellow + intQuarter
                intDefaultTan = intDefaultGreen + intQuarter
                intDefaultBlue = intDefaultTan + intQuarter
                intDefaultGray = intDefaultBlue + intQuarter
                intDefaultOrange = intDefaultGray + intQuarter
                intDefaultPurple = intDefaultOrange + intQuarter
                ' Only purple is clamped to the last item. With 12 items the step is 1.5, rounded
                ' to 2, so purple would be 16 and becomes 11.
                If intDefaultPurple >= intListCount Then
                    intDefaultPurple = intListCount - 1
                End If
            End If

            ' Any name outside the nine cases selects the first item, the same index as White.
            Select Case pstrColor
                Case "White" 'White
                    Me.cboCategories.SelectedIndex = intDefaultWhite
                Case "Pink" 'Pink
                    Me.cboCategories.SelectedIndex = intDefaultPink
                Case "Yellow" 'Yellow
                    Me.cboCategories.SelectedIndex = intDefaultYellow
                Case "Green" 'Green
                    Me.cboCategories.SelectedIndex = intDefaultGreen
                Case "Tan" 'Tan
                    Me.cboCategories.SelectedIndex = intDefaultTan
                Case "Blue" 'Blue
                    Me.cboCategories.SelectedIndex = intDefaultBlue
                Case "Gray" 'Gray
                    Me.cboCategories.SelectedIndex = intDefaultGray
                Case "Orange" 'Orange
                    Me.cboCategories.SelectedIndex = intDefaultOrange
                Case "Purple" 'Purple
                    Me.cboCategories.SelectedIndex = intDefaultPurple
                Case Else
                    Me.cboCategories.SelectedIndex = 0
            End Select
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each colour button only forwards a fixed name to SetPH, which already handles its own
    ''' errors.
    ''' </summary>
    Private Sub BtnPHWhite_Click(sender As System.Object, e As System.EventArgs) Handles btnPHWhite.Click
        Try
            SetPH("White")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHPink_Click(sender As System.Object, e As System.EventArgs) Handles btnPHPink.Click
        Try
            SetPH("Pink")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHYellow_Click(sender As System.Object, e As System.EventArgs) Handles btnPHYellow.Click
        Try
            SetPH("Yellow")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHGreen_Click(sender As System.Object, e As System.EventArgs) Handles btnPHGreen.Click
        Try
            SetPH("Green")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHTan_Click(sender As System.Object, e As System.EventArgs) Handles btnPHTan.Click
        Try
            SetPH("Tan")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHBlue_Click(sender As System.Object, e As System.EventArgs) Handles btnPHBlue.Click
        Try
            SetPH("Blue")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHGray_Click(sender As System.Object, e As System.EventArgs) Handles btnPHGray.Click
        Try
            SetPH("Gray")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHOrange_Click(sender As System.Object, e As System.EventArgs) Handles btnPHOrange.Click
        Try
            SetPH("Orange")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnPHPurple_Click(sender As System.Object, e As System.EventArgs) Handles btnPHPurple.Click
        Try
            SetPH("Purple")
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub BtnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click
        Try
            ' A failed save, whose error PerformSave shows, ends the send. The version check has
            ' its own Try, so an error there is only stored in mstrError and the send still goes
            ' ahead.
            Try
                If Not PerformSave() Then Exit Sub

                ' Sending is blocked once more than 60 days have passed since DateToExpire, but
                ' only when TestDeviceCnnForSend returns False. For example, 61 days after expiry
                ' with a failed test, the send stops and the button is disabled until something
                ' re-enables it.
                If DateAdd(DateInterval.Day, 60, DateToExpire) < Today Then
                    If ObjSettings.ObjHostServer.TestDeviceCnnForSend = False Then
                        StrMessage("An update is required. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)
                        Me.btnSend.Enabled = False
                        Exit Sub
                    End If
                Else
                    ' Between expiry and the 60-day limit, a failed TestDeviceCnnForSend only
                    ' shows a warning and the send continues. Before expiry the button is simply
                    ' enabled.
                    If DateToExpire < Today Then
                        'It's not expired, but needs to be updated - recommend update
                        If ObjSettings.ObjHostServer.TestDeviceCnnForSend = False Then
                            StrMessage("It's recommended that you update your version. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)

                            Me.btnSend.Enabled = True
                        End If
                    Else
                        Me.btnSend.Enabled = True
                    End If

                End If
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            'Make sure we can access current server with key 
            If ObjSettings.ObjHostServer.ActivateAccount = False Then
                ' ActivateAccount gets one retry. Cancel ends the send, and a second failure shows
                ' the account message and ends it too.
                Dim intResult As MsgBoxResult = MsgBox("There is a problem with this connection. Verify you have an active internet connection and click Retry to try again. ", MsgBoxStyle.RetryCancel, "Verify Internet Connection")

                If intResult <> MsgBoxResult.Retry Then
                    Exit Sub
                End If

                If ObjSettings.ObjHostServer.ActivateAccount = False Then
                    MsgBox("Verify you have an active account and contact your host for activation support. ", MsgBoxStyle.Information, "Verify Active Account")
                    Exit Sub
                End If
            End If

            ' The thrown message reaches the outer Catch, which stores it in mstrError and shows
            ' it in a message box. A failed SendCurrentOrder is reported the same way.
            If ObjSettings.ObjSelOrder.ObjLines.IntCount = 0 Then
                Throw New Exception("You can't send an empty order.")
            End If

            ' Only OK goes on to send; Cancel leaves the order open and unsent.
            Dim intResultB As MsgBoxResult = MsgBox("Are you sure you want to send this order?  No changes can be made after sending. Click OK to send the order, cancel to return to the order.", MsgBoxStyle.OkCancel, gstrAppName & " - Send Order?")

            If intResultB = MsgBoxResult.Ok Then
                If ObjSettings.ObjSelOrder.SendCurrentOrder = False Then
                    Throw New Exception("Could not send order.")
                End If

                ' The counter is advanced and the settings saved only after a successful send and
                ' before the form closes, so a failed send leaves both unchanged.
                ObjSettings.StrRCVCode = ObjSettings.StrRCVCode + 1
                'save information within the database

                ObjSettings.SaveModeSettings()

                Call PerformClose()
            End If
        Catch ex As Exception
            mstrError = ex.Message
            MsgBox(mstrError)
        End Try
    End Sub

    Private Sub LblMessage_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblMessage.DoubleClick
        ' Double-clicking the status label shows the connection log kept in
        ' ObjSettings.strDBCnnLog.
        MsgBox(ObjSettings.strDBCnnLog)
    End Sub

    Private Sub BtnSaveAsTemplate_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAsTemplate.Click
        ' The template is written only after PerformSave succeeds. A failed template save throws
        ' with the order's StrError, so the Catch shows the order's own error text.
        Try
            'save current order
            If PerformSave() = True Then 'the form must be filled with information to save it
                'save order
                If ObjSettings.ObjSelOrder.SaveOrderAsTemplate = False Then
                    Throw New Exception(ObjSettings.ObjSelOrder.StrError) 'display last error if something was not done
                End If

                ' Success goes to the status label in black rather than a message box.
                StrMessage("Order Template saved.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnCatalog_Click(sender As System.Object, e As System.EventArgs) Handles BtnCatalog.Click
        Try
            LoadProductCatalog()
        Catch ex As Exception
            StrMessage(ex.Message)

        End Try
    End Sub

    Private Sub LoadProductCatalog()
        Try
            ' ShowDialog blocks until the catalog dialog closes. Close and Dispose then release
            ' it, since a form shown modally is not disposed automatically when it closes.
            Dim diaCatalog As DiaZALVERIAProductCatalog = New DiaZALVERIAProductCatalog()

            diaCatalog.ShowDialog()

            diaCatalog.Close()
            diaCatalog.Dispose()


        Catch ex As Exception
            ' Errors are reported here on the status label, so the caller's own Catch sees only
            ' errors raised outside this block.
            StrMessage(ex.Message)
        End Try
    End Sub
End Class
