''' <summary>
''' Lets the user change the reason code on the selected line of the order held in
''' ObjSettings.ObjSelOrder. The Load handler copies the order type, the order's default reason and
''' the line's current reason into fields. LoadUI then fills cboReason and preselects an entry.
''' Saving writes the first character of the chosen entry through ObjLines.UpdateReason, or an empty
''' reason when that character equals the default. Errors are kept in mstrError and shown in
''' lblMessage rather than raised. Before the form loads, the caller must set frmParent, or
''' frmParent2 when ObjSettings.BlnOrdEntryV2 is set, because placement, beeps and sounds go through
''' that parent.
''' </summary>
Public Class FrmDEPLineReason

    'Class data
    Public mstrError As String = ""
    ''' <summary>
    ''' Only one of the two parents is used, chosen by ObjSettings.BlnOrdEntryV2, so the other can
    ''' stay Nothing.
    ''' </summary>
    Public frmParent As frmDEPOrderEdit
    Public frmParent2 As FrmZALVERIAOrderEdit

    ''' <summary>
    ''' Order type as text; LoadUI allows a reason change only when it is "1", and its error text
    ''' calls that case a credit.
    ''' </summary>
    Private mstrOrderType As String = "O"
    ''' <summary>
    ''' Reason codes are single characters and are matched against the first character of each
    ''' cboReason entry.
    ''' </summary>
    Private mstrDefReason As String = ""
    ''' <summary>
    ''' Reason already on the line; when it is blank, LoadUI preselects the default reason instead.
    ''' </summary>
    Private mstrCurReason As String = ""
    ''' <summary>
    ''' Set from the first character of the selected entry each time the selection changes.
    ''' </summary>
    Private mstrChgReason As String = ""

#Region "Class Methods"
    '-------------------------------------------------------------------------------
    ' - Form Messages
    '-------------------------------------------------------------------------------
    Private Sub StrMessage(
            ByVal pstrMessage As String,
            Optional ByVal pintColor As Integer = 0)
        Dim clrMessage As Color = Color.Black

        ' A pintColor above zero marks an error, so StrMessage("Order not valid.", 1) shows "Error
        ' : Order not valid." in red. A blank message leaves the label text as it was but still
        ' sets the colour.
        If pintColor > 0 Then
            clrMessage = Color.Red
            If pstrMessage.Trim.Length > 0 Then lblMessage.Text = "Error : " & pstrMessage
        Else
            If pstrMessage.Trim.Length > 0 Then lblMessage.Text = pstrMessage
        End If
        lblMessage.ForeColor = clrMessage

        Exit Sub
    End Sub
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)

        ' A blank message shows nothing at all, not even in the label.
        If pstrMessage.Trim.Length = 0 Then
            Exit Sub
        End If
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
        End If

        Exit Sub
    End Sub
#End Region
    '-------------------------------------------------------------------------------
    ' - Form Initialization
    '-------------------------------------------------------------------------------
    Private Sub FrmDEPLineReason_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Each of these checks throws into the Catch below, which shows the bare message and
            ' skips the rest of the setup, including placement.
            If ObjSettings.ObjSelOrder Is Nothing Then Throw New Exception("Order not valid.")
            mstrOrderType = ObjSettings.ObjSelOrder.IntType
            mstrDefReason = ObjSettings.ObjSelOrder.StrDefaultCR

            If ObjSettings.ObjSelOrder.ObjLines.ObjSelLine Is Nothing Then Throw New Exception("Item not valid.")
            lblItem.Text = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem & " : " & ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItemDesc.Trim
            mstrCurReason = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR
            mstrChgReason = ""

            ' LoadUI reports failure only through its return value and mstrError, and this handler
            ' reads both.
            If LoadUI() = False Then btnSave.Enabled = False
            ' mstrError can be set even when LoadUI returns True, which happens when
            ' LoadReasonsCBO fails on a type "1" order.
            If mstrError.Trim.Length > 0 Then StrMessage(mstrError, 1)
            If ObjSettings.BlnOrdEntryV2 Then
                Me.Location = New Point(frmParent2.Width - 420, frmParent2.Height - 470)
                ' This keeps a 20 pixel margin inside the parent's right and bottom edges,
                ' measured from the parent's position and size. A 1000x700 parent at the origin
                ' and a 385x357 dialog give (595, 323).
                Me.Location = New Point(frmParent2.Left + frmParent2.Width - Me.Width - 20, frmParent2.Top + frmParent2.Height - Me.Height - 20)
            Else
                ' Same 20 pixel margin as above, measured against frmParent.
                Me.Location = New Point(frmParent.Width - 420, frmParent.Height - 470)
                Me.Location = New Point(frmParent.Left + frmParent.Width - Me.Width - 20, frmParent.Top + frmParent.Height - Me.Height - 20)
            End If
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' - Load Request advice controls
    '-------------------------------------------------------------------------------
    Public Function LoadUI() As Boolean
        Try

            ' A failed reason load does not stop the method, and its message goes to the label
            ' only when BlnWriteToLog is set.
            If ObjSettings.LoadReasonsCBO(Me.cboReason) = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessage("*** Error Loading- reasons", 1)
                mstrError = "Could not reasons."
            End If

            If mstrOrderType = "1" Then
                lblDefReason.Text = mstrDefReason
                lblCurReason.Text = mstrCurReason
                ' Picks the first entry whose leading character equals the current reason, or the
                ' default when the line has none. A current reason "D" selects the first item
                ' starting with "D". With no match, the selection stays as LoadReasonsCBO left it.
                For intCtr As Integer = 0 To Me.cboReason.Items.Count - 1
                    If mstrCurReason.Trim <> "" Then
                        ' An empty entry makes Substring throw, and the Catch turns that into a
                        ' False return with the message in mstrError.
                        If mstrCurReason = cboReason.Items(intCtr).ToString.Substring(0, 1) Then
                            cboReason.SelectedIndex = intCtr
                            Exit For
                        End If
                    Else
                        If mstrDefReason = cboReason.Items(intCtr).ToString.Substring(0, 1) Then
                            cboReason.SelectedIndex = intCtr
                            Exit For
                        End If
                    End If
                Next
            Else
                ' For any other order type, Load disables Save and shows this text in red.
                Throw New Exception("Can only change a reason on a credit")
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Private Sub CboReason_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboReason.SelectedIndexChanged
        Try
            ' Setting SelectedIndex in LoadUI also raises this event. A cleared selection leaves
            ' SelectedItem as Nothing, and that exception is shown without the error prefix.
            mstrChgReason = cboReason.SelectedItem.ToString.Substring(0, 1)
        Catch ex As Exception
            StrMessage(ex.Message) : Exit Sub
        End Try
    End Sub
#Region "Button Methods"
    '-------------------------------------------------------------------------------
    ' - Cancel Routine
    '-------------------------------------------------------------------------------
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            lblMessage.Text = ""
            PerformCancel()
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    ' - Save Routine
    '-------------------------------------------------------------------------------
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            PerformSave()
        Catch ex As Exception
            Cursor = Cursors.Arrow : mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
#End Region

#Region "Button Actions "
    '-------------------------------------------------------------------------------
    ' - Save Routine
    '-------------------------------------------------------------------------------
    Private Sub PerformSave()
        Try
            lblMessage.Text = "" : Me.Cursor = Cursors.WaitCursor
            ' Choosing the entry for the order's default reason stores an empty reason on the
            ' line, and any other entry stores its first character. With nothing selected,
            ' SelectedItem is Nothing and the Catch shows the error.
            If mstrDefReason = cboReason.SelectedItem.Substring(0, 1) Then
                ' The line is identified by its item code and unit. On failure a beep plays and
                ' the thrown message keeps the dialog open.
                If ObjSettings.ObjSelOrder.ObjLines.UpdateReason(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit, "") = False Then
                    PlayBeep()
                    Throw New Exception("Unable to update reason")
                Else
                    PlaySound("QtyUpdated")
                End If
            Else
                If ObjSettings.ObjSelOrder.ObjLines.UpdateReason(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit, cboReason.SelectedItem.Substring(0, 1)) = False Then
                    PlayBeep()
                    Throw New Exception("Unable to update reason")
                Else
                    PlaySound("QtyUpdated")
                End If
            End If
            Me.Cursor = Cursors.Arrow
            ' The dialog closes only after a successful update, and any failure leaves it open
            ' with the message in lblMessage.
            Me.Close()
        Catch ex As Exception
            Cursor = Cursors.Arrow : mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    ' - Cancel Routine
    '-------------------------------------------------------------------------------
    Private Sub PerformCancel()
        Try
            lblMessage.Text = ""
            Me.Cursor = Cursors.Arrow
            Me.Close()
        Catch ex As Exception
            Cursor = Cursors.Arrow : mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    ''' <summary>
    ''' Any exception, including one from an unset parent, is swallowed, so a missing sound never
    ''' interrupts a save.
    ''' </summary>
    Private Sub PlayBeep()
        Try
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlayBeep()
            Else
                frmParent.PlayBeep()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Passes the sound name to whichever parent BlnOrdEntryV2 selects, and ignores errors just as
    ''' PlayBeep does.
    ''' </summary>
    Private Sub PlaySound(ByVal pstr As String)
        Try
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound(pstr)
            Else
                frmParent.PlaySound(pstr)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
