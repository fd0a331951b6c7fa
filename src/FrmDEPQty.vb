''' <summary>
''' Edits the quantity and sell unit of the order line selected in ObjSettings.ObjSelOrder, using an
''' on-screen keypad and a unit combo. Load copies the line's current unit, quantity, price and
''' credit reason into the mstrPrev fields, loads the line's item and fills the combo, then LoadUI
''' and RefreshUnit decide which unit controls to show. Keypad digits build up in strData, which
''' ProcessKeyPress length-checks and echoes into txtQty, and Back trims it. Enter runs
''' ProcessEnter, which deletes the line, re-adds it, changes its quantity or changes its unit
''' through ObjLines, and then the form closes. Sounds go to frmParent2 when BlnOrdEntryV2 is set
''' and to frmParent otherwise, so the matching parent must be assigned before the form is shown.
''' </summary>
Public Class FrmDEPQty
    ''' <summary>
    ''' Receives the message of the last exception caught by LoadUI, RefreshUnit, ProcessKeyPress,
    ''' LoadUnitCBO or PopulateUnitCBO; nothing in this form clears it, so it may still describe an
    ''' earlier failure.
    ''' </summary>
    Public mstrError As String = ""
    ''' <summary>
    ''' Used for sounds and placement only when ObjSettings.BlnOrdEntryV2 is False; otherwise
    ''' frmParent2 is used and this one need not be set.
    ''' </summary>
    Public frmParent As frmDEPOrderEdit 'parent form
    Public frmParent2 As FrmZALVERIAOrderEdit 'parent form
    ''' <summary>
    ''' Copied from the order's IntType on load; the values "1" and "5" switch the combo to the
    ''' credit unit list and let StrUM name units below the standard sell unit without checking
    ''' their flag.
    ''' </summary>
    Dim mstrOrderType As String = "O"
    Dim mstrDefReason As String = "" 'default credit reason
    Dim mstrLineNum As String = "" 'line to change
    ''' <summary>
    ''' Refreshed from the selected line by LoadUI; ProcessEnter compares the combo's unit number
    ''' against it to decide whether the line must be deleted and re-added.
    ''' </summary>
    Dim mstrPrevUnit As String = "" 'prior unit
    ''' <summary>
    ''' Compared as text with strData in ProcessEnter to decide whether ReplaceQty is needed; the
    ''' Each and SSU buttons also copy it into an empty quantity box.
    ''' </summary>
    Dim mstrPrevQty As String = "" 'prior qty
    Dim mstrPrevPrice As String = "" 'prior price
    Dim mstrPrevCR As String = "" 'prior credit resaon
    ''' <summary>
    ''' Set from the line's unit with CInt on load, so a non-numeric unit raises an error that Load
    ''' shows in the label; the Each and SSU buttons change it, and RefreshUnit turns it into the
    ''' combo selection that ProcessEnter later reads.
    ''' </summary>
    Dim mintSelUnit As Integer = 0  'selected unit type: 0-ssu,1-um1,2-um2,3-um3,4-um4
    ''' <summary>
    ''' Loaded once in Load and read by the unit routines for unit names, flags and the standard
    ''' sell unit; BtnEnter_Click releases it just before the form closes.
    ''' </summary>
    Dim mobjItem As ClsSQLItem 'item being used
    ''' <summary>
    ''' Only "Qty" and "Unit" are acted on; ProcessEnter switches it to "Unit" when Enter is pressed
    ''' with no digits typed.
    ''' </summary>
    Public strField As String = "Qty" 'field being processed (qty, unit or cr)
    ''' <summary>
    ''' Set by LoadUI, True only while strField is "Qty".
    ''' </summary>
    Public blnEnterQty As Boolean = True
    Public blnEnterPrice As Boolean = False
    ''' <summary>
    ''' Reset to True at the end of each ProcessEnter run that raises no error.
    ''' </summary>
    Public blnSSU As Boolean = True
    ''' <summary>
    ''' Holds the digits typed so far for the pending quantity; an empty value at Enter means only
    ''' the unit is being changed. Load clears it, and so does each ProcessEnter run that raises no
    ''' error.
    ''' </summary>
    Public strData As String = ""


#Region " Common Procedures"
    ''' <summary>
    ''' Shows a status line in lblMessage. A pintColor above 0 marks an error: the text turns red
    ''' and gets an "Error : " prefix, while 0 or less shows the text in black as given. A blank or
    ''' all-space message keeps the old label text but still recolours it, so StrMessage("", 1)
    ''' turns the existing message red.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        Dim fclrFore As Color = Color.Black
        If pintColor > 0 Then
            fclrFore = Color.Red
            If pstrMessage.Trim.Length > 0 Then
                Me.lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                Me.lblMessage.Text = pstrMessage
            End If
        End If
        Me.lblMessage.ForeColor = fclrFore
    End Sub
    ''' <summary>
    ''' Works like StrMessage but also opens a modal message box titled with gstrAppName plus
    ''' "Error" or "Message"; both kinds use the Information icon. A blank message does nothing at
    ''' all, and the label colour is never changed here.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length <> 0 Then
            If pintColor > 0 Then
                Me.lblMessage.Text = "Error : " & pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - " & "Error")
            Else
                Me.lblMessage.Text = pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - " & "Message")
            End If
        End If
    End Sub
#End Region

#Region " Form "
    ''' <summary>
    ''' Load fails softly: a missing order, a missing line or an item that won't load throws, and
    ''' the catch puts the message in lblMessage. The form stays open with whatever was filled in
    ''' before the failure.
    ''' </summary>
    Private Sub FrmDEPQty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Clears digits left over from an earlier use of this instance, so the first keypad
            ' press starts a new quantity.
            strData = ""
            'get info from parent form and selected line item
            If ObjSettings.ObjSelOrder Is Nothing Then Throw New Exception("Order not valid.")
            mstrOrderType = ObjSettings.ObjSelOrder.IntType
            mstrDefReason = ObjSettings.ObjSelOrder.StrDefaultCR
            If ObjSettings.ObjSelOrder.ObjLines.ObjSelLine Is Nothing Then Throw New Exception("Item not valid.")
            mstrLineNum = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrLineNum
            ' The item must be loaded before LoadUnitCBO because the combo entries and unit names
            ' come from its fields; an existing instance is reused.
            If mobjItem Is Nothing Then mobjItem = New ClsSQLItem
            If mobjItem.LoadItem(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem) = False Then Throw New Exception("Item can't be changed.")
            mstrPrevPrice = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice
            mstrPrevQty = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrQty
            mstrPrevUnit = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit
            mintSelUnit = CInt(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit)
            mstrPrevCR = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR
            ' LoadUnitCBO must run before LoadUI, because RefreshUnit decides visibility from the
            ' combo's item count and selects an entry in it.
            LoadUnitCBO()
            LoadUI()
            ' BlnOrdEntryV2 picks which parent form the dialog is placed against, and the same
            ' parent is used for sounds throughout.
            If (ObjSettings.BlnOrdEntryV2) Then
                Me.Location = New Point(frmParent2.Width - 420, frmParent2.Height - 470)
                ' Puts the form's bottom-right corner 20 pixels inside the parent's right and
                ' bottom edges. For example, a parent at 0, 1000 wide, and a form 380 wide give X = 600.
                Me.Location = New Point(frmParent2.Left + frmParent2.Width - Me.Width - 20, frmParent2.Top + frmParent2.Height - Me.Height - 20)
            Else
                Me.Location = New Point(frmParent.Width - 420, frmParent.Height - 470)
                Me.Location = New Point(frmParent.Left + frmParent.Width - Me.Width - 20, frmParent.Top + frmParent.Height - Me.Height - 20)
            End If
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the view from the selected line. It hides Each and the combo, lets RefreshUnit show
    ''' the right unit controls, then re-reads the previous quantity, price and credit reason, so
    ''' that after ProcessEnter changes the line the next comparison starts from its new values.
    ''' Returns False with mstrError set on any error.
    ''' </summary>
    Public Function LoadUI() As Boolean
        Try
            blnEnterQty = False
            Me.btnEach.Visible = False
            Me.cboUnit.Visible = False
            'get prior values
            mstrPrevUnit = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit
            RefreshUnit()
            mstrPrevQty = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrQty
            mstrPrevPrice = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice
            mstrPrevCR = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR
            ' Only the quantity field gets the green highlight and turns quantity entry on; "Unit"
            ' leaves blnEnterQty False.
            Select Case strField
                Case "Qty"
                    blnEnterQty = True
                    Me.txtQty.BackColor = Color.LightGreen
            End Select
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Chooses which unit controls to show and keeps the combo and lblUM in step with mintSelUnit.
    ''' With fewer than two entries the combo holds only "0-SSU", so there is nothing to choose and
    ''' the combo, Each and SSU controls are all hidden.
    ''' </summary>
    Private Function RefreshUnit() As Boolean
        Try
            If Me.cboUnit.Items.Count < 2 Then
                Me.cboUnit.Visible = False
                Me.btnEach.Visible = False
                Me.btnSSU.Visible = False
            Else
                Me.cboUnit.Visible = True
                ' Each and SSU act as a toggle. On base unit 0 or on the item's standard sell
                ' unit, Each is offered; on any other unit, SSU is offered to go back. For
                ' example, StrStdSell "2" with mintSelUnit 2 shows Each.
                If mintSelUnit = 0 Or mintSelUnit = mobjItem.StrStdSell Then
                    Me.btnEach.Visible = True
                    Me.btnSSU.Visible = False
                Else
                    Me.btnEach.Visible = False
                    Me.btnSSU.Visible = True
                End If
            End If
            ' Selects the combo entry by its exact text "n-name", which PopulateUnitCBO builds in
            ' the same format; this selection is what ProcessEnter later reads through
            ' cboUnit.Text. Unit 0, or any value outside 1 to 4, selects index 0, which is always
            ' "0-SSU".
            Select Case Val(mintSelUnit)
                Case 1
                    Me.cboUnit.SelectedItem = Val(mintSelUnit) & "-" & mobjItem.StrUM1
                Case 2
                    Me.cboUnit.SelectedItem = Val(mintSelUnit) & "-" & mobjItem.StrUM2
                Case 3
                    Me.cboUnit.SelectedItem = Val(mintSelUnit) & "-" & mobjItem.StrUM3
                Case 4
                    Me.cboUnit.SelectedItem = Val(mintSelUnit) & "-" & mobjItem.StrUM4
                Case Else
                    Me.cboUnit.SelectedIndex = 0
            End Select
            Me.lblUM.Text = StrUM(mintSelUnit)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Private Sub ProcessKeyDown(ByVal pKey As Keys)
    End Sub

    ''' <summary>
    ''' The form and each keypad button send KeyDown to the same ProcessKeyDown, so key handling is
    ''' the same whichever control has focus.
    ''' </summary>
    Private Sub FrmDEPQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn1.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn2.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn3.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn4.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn5.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn6.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn7.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn8.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn9.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn0_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn0.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub BtnEnter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnEnter.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub BtnBack_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    ''' <summary>
    ''' Checks one character against strData, which callers must already have updated, and returns
    ''' the value used as e.Handled. Every path returns True except the exception path, so a key
    ''' that passes through here is marked handled. For a digit in "Qty" mode, a strData longer than
    ''' five characters is cut back to five with a beep and a message; otherwise it is shown in
    ''' txtQty. For example, "12345" plus "6" gives "123456", which is trimmed back to "12345".
    ''' </summary>
    Private Function ProcessKeyPress(ByVal pChar As Char) As Boolean
        Try
            Select Case pChar
                ' Backspace needs no work here: ProcessBack has already trimmed strData and
                ' refreshes the box itself.
                Case Microsoft.VisualBasic.ChrW(Keys.Back)
                    'backspace
                Case Microsoft.VisualBasic.ChrW(Keys.Enter)
                    'accept - do nothing here. BtnEnter does
                    Return True
                Case "0"c To "9"c
                    'valid digit, continue...
                    Select Case strField
                        Case "Qty"
                            If strData.Length > 5 Then
                                strData = strData.Substring(0, 5)
                                Beep()
                                StrMessage("Quantity cannot be greater than 3 digits.")
                                Return True
                            Else
                                txtQty.Text = strData
                            End If
                    End Select
                ' Any other character, such as a letter or a period, is refused with a beep and
                ' shown in the message; strData is untouched because AddKeyToData only appends
                ' digits.
                Case Else
                    'invalid data in
                    Beep()
                    StrMessage("Not a valid number (" & pChar & ")")
                    Return True
            End Select
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Beep()
            StrMessage(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the button handlers, this one does not call AddKeyToData. A digit typed while the
    ''' form itself has focus is checked and the existing strData is echoed, but the digit is not
    ''' added to it.
    ''' </summary>
    Private Sub FrmDEPQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    ''' <summary>
    ''' A digit pressed on a keypad button is added to strData before ProcessKeyPress checks it,
    ''' so the length check sees the new length; Backspace removes the last one, and any other
    ''' key adds nothing.
    ''' </summary>
    Private Sub AddKeyToData(ByVal pchrKey As Char)
        If pchrKey >= "0"c AndAlso pchrKey <= "9"c Then
            strData &= pchrKey
        ElseIf pchrKey = ChrW(Keys.Back) Then
            ProcessBack()
        End If
    End Sub
    ''' <summary>
    ''' When a keypad button has focus, the typed character is recorded, not the button's own digit;
    ''' for example, pressing 7 while btn1 has focus adds "7".
    ''' </summary>
    Private Sub Btn1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn1.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn2.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn3.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn4.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn5.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn6.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn7.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn8.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn9.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn0.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub BtnEnter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnEnter.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub BtnBack_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnBack.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Appends the digit before ProcessKeyPress so that its length check sees the new value, plays
    ''' the click on the active parent, and shows any error in lblMessage. The handlers for buttons
    ''' 2 to 9 and 0 below follow the same steps with their own digit.
    ''' </summary>
    Private Sub Btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        Try
            strData &= "1"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("1")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        Try
            strData &= "2"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("2")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        Try
            strData &= "3"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("3")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        Try
            strData &= "4"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("4")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        Try
            strData &= "5"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("5")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        Try
            strData &= "6"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("6")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        Try
            strData &= "7"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("7")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        Try
            strData &= "8"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("8")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        Try
            strData &= "9"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("9")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Leading zeros are kept. With the unit unchanged, "05" passes the range checks as 5 but,
    ''' compared as text with a previous quantity of "5", still counts as a change and is sent to
    ''' ReplaceQty as 5.
    ''' </summary>
    Private Sub Btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        Try
            strData &= "0"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("0")
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            ProcessBack()
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Removes the last typed character: "123" becomes "12", and txtQty shows "12" in "Qty" mode.
    ''' When strData is already empty, any text still left in the box is cleared so that the box
    ''' matches strData.
    ''' </summary>
    Private Sub ProcessBack()
        Try
            Dim strInput As String = "Field: " & strField & vbNewLine & _
                                     "Data:" & strData & vbNewLine
            Me.lblMessage.Text = ""
            If strData.Trim.Length > 0 Then
                strData = strData.Substring(0, strData.Length - 1)
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlaySound("Click")
                Else
                    frmParent.PlaySound("Click")
                End If
                ' Passes Backspace through ProcessKeyPress so it takes the same path as a typed
                ' key; that path returns without changing anything.
                Me.ProcessKeyPress(Microsoft.VisualBasic.ChrW(Keys.Back))
                Select Case strField
                    Case "Qty"
                        Me.txtQty.Text = strData
                End Select
            Else
                If strData <> Me.txtQty.Text.Trim Then
                    Me.txtQty.Text = strData
                End If
            End If
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' ProcessEnter catches its own errors, so the item is released and the dialog closes whatever
    ''' the outcome, including a rejected quantity.
    ''' </summary>
    Private Sub BtnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            ProcessEnter()
            mobjItem = Nothing
            Me.Close()
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Applies the entry to the selected line. With no digits, the unit chosen in the combo is
    ''' applied on its own. In "Qty" mode, 0 deletes the line; a unit that differs from the previous
    ''' one deletes the line and adds the item again with the new quantity and unit; and a new
    ''' quantity in the same unit goes to ReplaceQty. A failed ObjLines call only beeps. If no error
    ''' is thrown, strData is cleared and LoadUI re-reads the line.
    ''' </summary>
    Private Sub ProcessEnter()
        Try
            Me.lblMessage.Text = ""
            Dim strNewUnit As String = ""
            Dim strInput As String = "Field: " & strField & vbNewLine & _
                                     "Data:" & strData & vbNewLine
            ' An empty entry means the user only picked a unit. Val reads the leading number of
            ' the combo text, so "2-CS" gives "2".
            If strData = "" Then
                strField = "Unit"
                strNewUnit = Val(Me.cboUnit.Text).ToString
            End If
            Select Case strField
                ' Any all-zero entry, such as "0" or "000", has Val 0 and removes the line instead
                ' of setting a zero quantity.
                Case "Qty"
                    'process changes
                    If Val(strData) = 0 Then
                        'delete when change to 0
                        If ObjSettings.ObjSelOrder.ObjLines.DeleteLine(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrLineNum) = False Then
                            'error
                            If ObjSettings.BlnOrdEntryV2 Then
                                frmParent2.PlayBeep()
                            Else
                                frmParent.PlayBeep()
                            End If
                        Else
                            If ObjSettings.BlnOrdEntryV2 Then
                                frmParent2.PlaySound("Deleted")
                            Else
                                frmParent.PlaySound("Deleted")
                            End If
                        End If
                    Else
                        ' The throw skips the reset at the end of the method, so strData keeps the
                        ' rejected digits and the message appears in lblMessage.
                        If Val(strData) < 1 Or Val(strData) > 99999 Then
                            If ObjSettings.BlnOrdEntryV2 Then
                                frmParent2.PlayBeep()
                            Else
                                frmParent.PlayBeep()
                            End If
                            Throw New Exception("Invalid quantity, it should be between 1 and 99,999.")
                        ElseIf strData = modDEPGlobals.StrNull Then
                            'no change to do
                        Else
                            ' A line with no recorded unit is treated as base unit 0, so choosing
                            ' "0-SSU" for it does not count as a unit change.
                            If mstrPrevUnit = StrNull Then mstrPrevUnit = "0"
                            ' Unit change example: previous unit "0", combo "1-EA" and strData "3"
                            ' give Val 1 against 0, so the line is deleted and the item added back
                            ' with quantity 3 in unit 1. If the delete fails, nothing is added.
                            If Val(Me.cboUnit.Text) <> Val(mstrPrevUnit) Then
                                'unit changed, remove and add line item
                                If ObjSettings.ObjSelOrder.ObjLines.DeleteLine(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrLineNum) = False Then
                                    'error
                                    If ObjSettings.BlnOrdEntryV2 Then
                                        frmParent2.PlayBeep()
                                    Else
                                        frmParent.PlayBeep()
                                    End If
                                Else
                                    If ObjSettings.ObjSelOrder.ObjLines.AddItem(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, CInt(strData), Val(Me.cboUnit.Text)) = False Then
                                        'add failedt
                                        If ObjSettings.BlnOrdEntryV2 Then
                                            frmParent2.PlayBeep()
                                        Else
                                            frmParent.PlayBeep()
                                        End If
                                    Else
                                        If ObjSettings.BlnOrdEntryV2 Then
                                            frmParent2.PlaySound("QtyUpdated")
                                        Else
                                            frmParent.PlaySound("QtyUpdated")
                                        End If
                                    End If
                                End If
                            ElseIf strData <> mstrPrevQty Then
                                ' With the same unit, the text comparison decides: "12" against
                                ' "12" skips the update, while "15" replaces the quantity and
                                ' keeps the line's stored unit.
                                If ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, CInt(strData), ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit) = False Then
                                    'error
                                    If ObjSettings.BlnOrdEntryV2 Then
                                        frmParent2.PlayBeep()
                                    Else
                                        frmParent.PlayBeep()
                                    End If
                                    'no need to futher processing given conditions
                                Else
                                    If ObjSettings.BlnOrdEntryV2 Then
                                        frmParent2.PlaySound("QtyUpdated")
                                    Else
                                        frmParent.PlaySound(strData)
                                    End If
                                End If
                            ElseIf ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice <> mstrPrevPrice OrElse ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR = mstrPrevCR Then
                                'price or cr chnaged, only
                            Else
                                'no valid change
                            End If
                        End If
                    End If

                ' Runs only when strData was empty. UpdateUnit is called only when the line's
                ' stored unit text differs from the number taken from the combo, and a failure
                ' beeps.
                Case "Unit"
                    If Not ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit = strNewUnit Then
                        'updates unit val
                        If Not ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit, strNewUnit) Then
                            If ObjSettings.BlnOrdEntryV2 Then
                                frmParent2.PlayBeep()
                            Else
                                frmParent.PlayBeep()
                            End If
                        End If
                    End If
            End Select
            ' Clearing strData and running LoadUI makes the next entry start fresh and compare
            ' against the line's updated values.
            strData = ""
            LoadUI()
            blnSSU = True

        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Switches to unit 1. A Val of 0 for the item text means there is no numeric item number, so
    ''' it beeps and shows a message instead. If the quantity box is empty, the previous quantity is
    ''' copied into strData, so a following Enter takes the quantity path and compares units instead
    ''' of treating the entry as a unit-only change. RefreshUnit then selects the unit 1 entry in
    ''' the combo, which is what ProcessEnter reads.
    ''' </summary>
    Private Sub BtnEach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEach.Click
        Try
            If Val(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem) = 0 Then
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlayBeep()
                Else
                    frmParent.PlayBeep()
                End If
                Me.lblMessage.Text = "Enter a valid item number before selecting each."
            Else
                Try
                    mintSelUnit = 1
                    If Me.txtQty.Text = "" Then
                        strData = mstrPrevQty
                        Me.txtQty.Text = strData
                    End If
                Catch ex As Exception
                    ' If copying the quantity fails, the unit falls back to 0.
                    mintSelUnit = 0
                End Try
                Me.lblUM.Text = StrUM(mintSelUnit)
                RefreshUnit()
            End If
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors BtnEach_Click for base unit 0: RefreshUnit selects combo index 0, "0-SSU", so Enter
    ''' with a quantity compares against unit 0.
    ''' </summary>
    Private Sub BtnSSU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSSU.Click
        Try
            If Val(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem) = 0 Then
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlayBeep()
                Else
                    frmParent.PlayBeep()
                End If
                Me.lblMessage.Text = "Enter a valid item number before selecting unit."
            Else
                Try
                    mintSelUnit = 0
                    If Me.txtQty.Text = "" Then
                        strData = mstrPrevQty
                        Me.txtQty.Text = strData
                    End If
                Catch ex As Exception
                    mintSelUnit = 0
                End Try
                Me.lblUM.Text = StrUM(mintSelUnit)
                RefreshUnit()
            End If
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Returns the display name for a unit number and clears lblMessage on every call, so
    ''' RefreshUnit, run from LoadUI after ProcessEnter, wipes any earlier status message. Values
    ''' outside 0 to 4 give "*", and an error gives "*E" with the message shown.
    ''' </summary>
    Private Function StrUM(ByVal pintUnit As Integer) As String
        Try
            Me.lblMessage.Text = ""
            'unit: Ea, Ssu (sell per), ea @, ssu@
            Select Case pintUnit
                ' Unit 0 stands for the item's standard sell unit, and its name is shown only if
                ' that unit's flag is "Y". For example, StrStdSell "2" with StrU2SS "Y" shows
                ' StrUM2; any other flag, or a standard sell unit outside 1 to 4, shows "SSU".
                Case 0
                    Select Case mobjItem.StrStdSell
                        Case 1
                            If mobjItem.StrU1SS = "Y" Then Return mobjItem.StrUM1 Else Return "SSU"
                        Case 2
                            If mobjItem.StrU2SS = "Y" Then Return mobjItem.StrUM2 Else Return "SSU"
                        Case 3
                            If mobjItem.StrU3SS = "Y" Then Return mobjItem.StrUM3 Else Return "SSU"
                        Case 4
                            If mobjItem.StrU4SS = "Y" Then Return mobjItem.StrUM4 Else Return "SSU"
                        Case Else
                            Return "SSU"
                    End Select

                Case 1
                    ' On order types "1" and "5", a unit below the standard sell unit is named
                    ' without checking its flag; for example, with StrStdSell "3", unit 2 shows
                    ' StrUM2. Otherwise the name appears only when the unit's flag is "Y", and
                    ' "SSU" is shown instead. Units 2 to 4 below follow the same rule.
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM1
                    Else
                        If mobjItem.StrU1SS = "Y" Then
                            Return mobjItem.StrUM1
                        Else
                            Return "SSU"
                        End If
                    End If

                Case 2
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM2
                    Else
                        If mobjItem.StrU2SS = "Y" Then
                            Return mobjItem.StrUM2
                        Else
                            Return "SSU"
                        End If
                    End If

                Case 3
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM3
                    Else
                        If mobjItem.StrU3SS = "Y" Then
                            Return mobjItem.StrUM3
                        Else
                            Return "SSU"
                        End If
                    End If

                Case 4
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM4
                    Else
                        If mobjItem.StrU4SS = "Y" Then
                            Return mobjItem.StrUM4
                        Else
                            Return "SSU"
                        End If
                    End If

                Case Else
                    Return "*"
            End Select
        Catch ex As Exception
            Me.lblMessage.Text = ex.Message
            Return "*E"
        End Try
    End Function
    ''' <summary>
    ''' Order types "1" and "5" get the credit list of units below the standard sell unit, and every
    ''' other type gets the flagged list. An error sets mstrError and returns False.
    ''' </summary>
    Private Function LoadUnitCBO() As Boolean
        Try
            If mstrOrderType = "1" Then
                PopulateUnitCBO(mobjItem, True)
            ElseIf mstrOrderType = "5" Then
                'only new orders credit from delivery
                PopulateUnitCBO(mobjItem, True)
            Else
                PopulateUnitCBO(mobjItem)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds cboUnit with "n-name" entries, always starting with "0-SSU"; RefreshUnit relies on
    ''' that for index 0 and for its two-entry test. The number before the dash is what Val extracts
    ''' in ProcessEnter.
    ''' </summary>
    Private Function PopulateUnitCBO(ByVal pobjItem As ClsSQLItem, Optional ByVal pblnCredit As Boolean = False) As Boolean
        Try
            Me.lblMessage.Text = ""
            Me.cboUnit.Items.Clear()
            Me.cboUnit.Items.Add("0-SSU")
            ' Credit mode offers each unit numbered below the standard sell unit that has a
            ' non-blank name, ignoring the flags. The comparisons are on text, which matches
            ' numeric order for single-digit codes: StrStdSell "3" offers units 1 and 2.
            If pblnCredit Then
                If pobjItem.StrStdSell > "1" AndAlso pobjItem.StrUM1.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("1-" & pobjItem.StrUM1)
                End If
                If pobjItem.StrStdSell > "2" AndAlso pobjItem.StrUM2.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("2-" & pobjItem.StrUM2)
                End If
                If pobjItem.StrStdSell > "3" AndAlso pobjItem.StrUM3.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("3-" & pobjItem.StrUM3)
                End If
                If pobjItem.StrStdSell > "4" AndAlso pobjItem.StrUM4.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("4-" & pobjItem.StrUM4)
                End If
            Else
                'original
                If pobjItem.StrU1SS = "Y" AndAlso pobjItem.StrStdSell <> "1" AndAlso pobjItem.StrUM1.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("1-" & pobjItem.StrUM1)
                End If
                If pobjItem.StrU2SS = "Y" AndAlso pobjItem.StrStdSell <> "2" AndAlso pobjItem.StrUM2.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("2-" & pobjItem.StrUM2)
                End If
                If pobjItem.StrU3SS = "Y" AndAlso pobjItem.StrStdSell <> "3" AndAlso pobjItem.StrUM3.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("3-" & pobjItem.StrUM3)
                End If
                If pobjItem.StrU4SS = "Y" AndAlso pobjItem.StrStdSell <> "4" AndAlso pobjItem.StrUM4.Trim.Length > 0 Then
                    Me.cboUnit.Items.Add("4-" & pobjItem.StrUM4)
                End If
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Me.lblMessage.Text = mstrError
            Return False
        End Try
    End Function
#End Region
End Class
