' Runs a touch keypad dialog that edits the quantity or unit of the order line currently selected
' in ObjSettings. Load takes a snapshot of the line's unit, quantity, price and CR, loads the
' item, fills the unit list and then sets up the display. Digit buttons build up strData, and
' ProcessKeyPress checks it and shows it in TxtQty. The Each and SSU buttons switch the unit that
' is selected. On Enter, ProcessEnter compares the typed data and the chosen unit with the
' snapshot, then deletes, re-adds, replaces or re-units the line through ObjLines before the
' dialog closes.
Option Explicit On

Public Class DiaZALVERIAQty

    ''' <summary>
    ''' Holds the message of the last exception caught by LoadUI, RefreshUnit, LoadUnitCBO or
    ''' PopulateUnitCBO, since those return False rather than rethrowing.
    ''' </summary>
    Public mstrError As String = ""

    ''' <summary>
    ''' Must be set before the form loads: Load uses it to position the dialog, and every keypad and
    ''' Enter path calls its PlaySound or PlayBeep.
    ''' </summary>
    Public frmParent As FrmZALVERIAOrderEdit
    ''' <summary>
    ''' Keeps "O" until Load replaces it with the order's IntType as text; the values "1" and "5"
    ''' choose the credit-style unit list and labels.
    ''' </summary>
    Dim mstrOrderType As String = "O"
    Dim mstrDefReason As String = ""
    Dim mstrLineNum As String = ""
    ''' <summary>
    ''' These four snapshot fields are the line as it was when the dialog last loaded, and
    ''' ProcessEnter compares new input against them to decide what to change. LoadUI refreshes them
    ''' after every Enter.
    ''' </summary>
    Dim mstrPrevUnit As String = ""
    Dim mstrPrevQty As String = ""
    Dim mstrPrevPrice As String = ""
    Dim mstrPrevCR As String = ""
    ''' <summary>
    ''' Unit code used for display and selection: 0 means the standard sell unit, shown as "0-SSU",
    ''' and 1 to 4 pick StrUM1 to StrUM4.
    ''' </summary>
    Dim mintSelUnit As Integer = 0
    ''' <summary>
    ''' Created once and loaded with the selected line's item in Load; StrUM, RefreshUnit and
    ''' PopulateUnitCBO all read its unit names, flags and standard sell unit.
    ''' </summary>
    Dim mobjItem As ClsSQLItem

    ''' <summary>
    ''' Any pintColor above zero marks an error, which turns the label red and adds the "Error : "
    ''' prefix. A blank message leaves the old text in place but still resets the colour, so a blank
    ''' call with 0 turns an old error black.
    ''' </summary>
    Private Sub StrMessage(pstrMessage As String, Optional pintColor As Integer = 0)

        Dim lclrColor As Color

        lclrColor = Color.Black

        If pintColor > 0 Then lclrColor = Color.Red

        If pstrMessage.Trim.Length > 0 Then

            If pintColor > 0 Then
                LblMessage.Text = "Error : " & pstrMessage
            Else
                LblMessage.Text = pstrMessage
            End If

        End If
        LblMessage.ForeColor = lclrColor

    End Sub
    ''' <summary>
    ''' Same label handling as StrMessage, but it also shows a modal box titled with gstrAppName.
    ''' Both kinds use the information icon, and a blank message returns before anything changes.
    ''' </summary>
    Private Sub StrMessageBox(pstrMessage As String, Optional pintColor As Integer = 0)



        If pstrMessage.Trim.Length = 0 Then Exit Sub

        If pintColor > 0 Then

            LblMessage.Text = "Error : " & pstrMessage

            MsgBox(pstrMessage, vbInformation, gstrAppName & " - Error")

        Else
            LblMessage.Text = pstrMessage
            MsgBox(pstrMessage, vbInformation, gstrAppName & " - Message")

        End If

    End Sub
    ''' <summary>
    ''' Load order matters here. The item must be loaded before LoadUnitCBO reads its units, and the
    ''' combo must be filled before LoadUI runs RefreshUnit, which counts and selects its entries.
    ''' Any failure stops the remaining steps, shows its message in LblMessage and leaves the form
    ''' open.
    ''' </summary>
    Private Sub DiaZALVERIAQty_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            ' Clears the digit buffer, so input from an earlier use of the same instance is not
            ' carried over.
            Me.strData = ""
            If ObjSettings.ObjSelOrder Is Nothing Then Throw New Exception("Order not valid.")

            mstrOrderType = CStr(ObjSettings.ObjSelOrder.IntType)
            mstrDefReason = ObjSettings.ObjSelOrder.StrDefaultCR

            If ObjSettings.ObjSelOrder.ObjLines.ObjSelLine Is Nothing Then Throw New Exception("Item not valid.")
            mstrLineNum = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrLineNum

            ' Reuses an existing item object if one is already present, and creates one only when
            ' it is missing.
            If mobjItem Is Nothing Then mobjItem = New ClsSQLItem

            ' A False result from LoadItem aborts the load before any unit data is read from the
            ' item.
            If mobjItem.LoadItem(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem) = False Then Throw New Exception("Item can't be changed.")

            mstrPrevPrice = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice
            mstrPrevQty = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrQty
            mstrPrevUnit = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit
            ' CInt on the line's unit text sets the starting unit selection; text that isn't
            ' numeric throws here and ends the load.
            mintSelUnit = CInt(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit)
            mstrPrevCR = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR

            LoadUnitCBO()

            LoadUI()

            ' frmParent must be set before the form is shown. The second assignment is the one
            ' kept: X is the parent's left edge plus its width minus the dialog width minus 20. For
            ' example, a parent at 0 gives 1024 - 378 - 20 = 626.
            Me.Location = New Point(frmParent.Width - 420, frmParent.Height - 470)
            Me.Location = New Point(frmParent.Left + frmParent.Width - Me.Width - 20, frmParent.Top + frmParent.Height - Me.Height - 20)

        Catch ex As Exception
            ' Load errors only go to the label, so the dialog stays usable for display even when
            ' setup stopped part way.
            LblMessage.Text = ex.Message
        End Try

    End Sub
    ''' <summary>
    ''' Puts the display back to Qty entry and takes a fresh snapshot from the selected line.
    ''' Because ProcessEnter calls it after applying a change, the next comparison is made against
    ''' the updated line. It hides the unit controls first and lets RefreshUnit decide which to show
    ''' again.
    ''' </summary>
    Function LoadUI() As Boolean

        Try

            blnEnterQty = False

            btnEach.Visible = False
            CboUnit.Visible = False

            mstrPrevUnit = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit

            RefreshUnit()

            mstrPrevQty = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrQty
            mstrPrevPrice = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice
            mstrPrevCR = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR

            ' Only the "Qty" field gets the green highlight and the blnEnterQty flag; any other
            ' field leaves both off.
            Select Case strField
                Case "Qty"
                    blnEnterQty = True
                    TxtQty.BackColor = Color.LightGreen
            End Select

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Shows or hides the unit controls and selects the combo entry for mintSelUnit. The Each
    ''' button is offered while the standard unit is in use (0 or equal to StrStdSell), and the SSU
    ''' button is offered otherwise, so exactly one of the two toggles is visible.
    ''' </summary>
    Private Function RefreshUnit() As Boolean
        Try
            ' PopulateUnitCBO always adds "0-SSU", so fewer than two entries means the item has no
            ' alternate unit and nothing can be switched.
            If CboUnit.Items.Count < 2 Then
                CboUnit.Visible = False
                btnEach.Visible = False
                BtnSSU.Visible = False
            Else
                CboUnit.Visible = True

                If mintSelUnit = 0 Or mintSelUnit = mobjItem.StrStdSell Then
                    btnEach.Visible = True
                    BtnSSU.Visible = False
                Else
                    btnEach.Visible = False
                    BtnSSU.Visible = True
                End If

            End If

            ' Builds the text in the same "n-name" form that PopulateUnitCBO adds. For example,
            ' unit 2 with StrUM2 "CS" selects "2-CS". Unit 0, or any value outside 1 to 4, selects
            ' the first entry, "0-SSU".
            Select Case Val(mintSelUnit)
                Case 1
                    CboUnit.SelectedItem = CStr(Val(mintSelUnit)) & "-" & mobjItem.StrUM1
                Case 2
                    CboUnit.SelectedItem = CStr(Val(mintSelUnit)) & "-" & mobjItem.StrUM2
                Case 3
                    CboUnit.SelectedItem = CStr(Val(mintSelUnit)) & "-" & mobjItem.StrUM3
                Case 4
                    CboUnit.SelectedItem = CStr(Val(mintSelUnit)) & "-" & mobjItem.StrUM4
                Case Else
                    CboUnit.SelectedIndex = 0
            End Select

            ' The label is recomputed through StrUM, which also clears LblMessage.
            lblUM.Text = StrUM(mintSelUnit)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Sub ProcessKeyDown(pKey As Keys)

    End Sub


    ''' <summary>
    ''' The form and each keypad button pass their KeyDown key code to ProcessKeyDown.
    ''' </summary>
    Private Sub DiaZALVERIAQty_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn1_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn7.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn2_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn8.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn3_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn9.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn4_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn4.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn5_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn5.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn6_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn6.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn7_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn1.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn8_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn2.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn9_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn3.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub Btn0_KeyDown(sender As Object, e As KeyEventArgs) Handles Btn0.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub BtnEnter_KeyDown(sender As Object, e As KeyEventArgs) Handles BtnEnter.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    Private Sub BtnBack_KeyDown(sender As Object, e As KeyEventArgs) Handles BtnBack.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub
    ''' <summary>
    ''' Checks and shows a keypad character. The caller has already added any digit to strData, so
    ''' the length check sees the new length. Every branch returns True, which marks the key
    ''' handled; False is returned only when an exception is caught.
    ''' </summary>
    Private Function ProcessKeyPress(pChar As Char) As Boolean

        Try
            Select Case pChar
                ' Enter and Backspace are accepted here without changing the data. Backspace
                ' trimming is done in ProcessBack, and the Enter action is done in ProcessEnter.
                Case Chr(13)
                    Return True
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"

                    Select Case strField
                        Case "Qty"
                            ' Keeps the buffer to five digits. For example, "12345" plus a click
                            ' on 6 gives "123456", which is cut back to "12345" with a beep, and
                            ' TxtQty keeps showing the earlier value.
                            If strData.Length > 5 Then
                                strData = strData.Substring(0, 5)
                                Beep()
                                StrMessage("Quantity cannot be greater than 3 digits.")
                                Return True
                            End If

                            ' TxtQty is only a mirror of strData. ProcessEnter reads strData, not
                            ' the text box.
                            TxtQty.Text = strData

                    End Select

                    Return True

                Case Chr(8) '8 is backspace
                    Return True

                ' Any other character is rejected with a beep and a message, but it is still
                ' marked handled, so it never reaches the focused control.
                Case Else
                    Beep()
                    StrMessage("Not a valid number (" & pChar & ")")
                    Return True

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            Beep()
            StrMessage(mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Unlike the button handlers, this one does not call AddKeyToData first, so a key typed to the
    ''' form itself only goes through ProcessKeyPress.
    ''' </summary>
    Private Sub DiaZALVERIAQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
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
    ''' Each keypad button forwards a typed character the same way: it is added to the buffer first
    ''' and then checked.
    ''' </summary>
    Private Sub Btn1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn7.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn8.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn9.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn4.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn5.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn6.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn1.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn2.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn3.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub Btn0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Btn0.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub BtnEnter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BtnEnter.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub
    Private Sub BtnBack_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BtnBack.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Selects what the keypad is editing. ProcessEnter switches it to "Unit" when Enter is pressed
    ''' with no digits entered.
    ''' </summary>
    Public strField As String = "Qty"

    ''' <summary>
    ''' Set by LoadUI according to strField.
    ''' </summary>
    Public blnEnterQty As Boolean = True
    Public blnEnterPrice As Boolean = False
    Public blnSSU As Boolean = True
    ''' <summary>
    ''' Digit buffer for the quantity being typed. ProcessEnter clears it after a change goes
    ''' through, and ProcessBack removes its last character.
    ''' </summary>
    Public strData As String = ""

    ''' <summary>
    ''' Every digit click follows the same pattern: add the digit, play the click sound, then run
    ''' ProcessKeyPress so the five-digit limit and the TxtQty display are applied.
    ''' </summary>
    Private Sub Btn1_Click(sender As Object, e As EventArgs) Handles Btn1.Click
        Try

            strData &= "1"
            frmParent.PlaySound("Click")
            ProcessKeyPress("1"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn2_Click(sender As Object, e As EventArgs) Handles Btn2.Click
        Try

            strData &= "2"
            frmParent.PlaySound("Click")
            ProcessKeyPress("2"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn3_Click(sender As Object, e As EventArgs) Handles Btn3.Click
        Try

            strData &= "3"
            frmParent.PlaySound("Click")
            ProcessKeyPress("3"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn4_Click(sender As Object, e As EventArgs) Handles Btn4.Click
        Try

            strData &= "4"
            frmParent.PlaySound("Click")
            ProcessKeyPress("4"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn5_Click(sender As Object, e As EventArgs) Handles Btn5.Click
        Try

            strData &= "5"
            frmParent.PlaySound("Click")
            ProcessKeyPress("5"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn6_Click(sender As Object, e As EventArgs) Handles Btn6.Click
        Try

            strData &= "6"
            frmParent.PlaySound("Click")
            ProcessKeyPress("6"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn7_Click(sender As Object, e As EventArgs) Handles Btn7.Click
        Try

            strData &= "7"
            frmParent.PlaySound("Click")
            ProcessKeyPress("7"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn8_Click(sender As Object, e As EventArgs) Handles Btn8.Click
        Try

            strData &= "8"
            frmParent.PlaySound("Click")
            ProcessKeyPress("8"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn9_Click(sender As Object, e As EventArgs) Handles Btn9.Click
        Try

            strData &= "9"
            frmParent.PlaySound("Click")
            ProcessKeyPress("9"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub Btn0_Click(sender As Object, e As EventArgs) Handles Btn0.Click
        Try

            strData &= "0"
            frmParent.PlaySound("Click")
            ProcessKeyPress("0"c)

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    Private Sub BtnBack_Click(sender As Object, e As EventArgs) Handles BtnBack.Click
        Try

            ProcessBack()

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Removes the last typed digit and mirrors the result into TxtQty. A click is played only when
    ''' there was something to remove.
    ''' </summary>
    Private Sub ProcessBack()
        Try
            Dim lstrMsg As String = "Field: " & strField & vbNewLine &
                                    "Data:" & strData & vbNewLine
            LblMessage.Text = ""

            If strData.Trim.Length > 0 Then
                strData = strData.Substring(0, strData.Length - 1)
                frmParent.PlaySound("Click")
                ProcessKeyPress(Chr(8)) '8 is backspace

                Select Case strField
                    Case "Qty"
                        TxtQty.Text = strData
                End Select

            Else
                ' With an empty buffer, TxtQty can still show a value put there by the Each or SSU
                ' buttons; this brings the box back in line with the empty buffer.
                If strData <> TxtQty.Text.Trim Then
                    TxtQty.Text = strData
                End If

            End If

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' ProcessEnter catches its own errors and writes them to LblMessage, so the dialog closes
    ''' after Enter even when the entry was rejected.
    ''' </summary>
    Private Sub BtnEnter_Click(sender As Object, e As EventArgs) Handles BtnEnter.Click

        Try
            ProcessEnter()

            mobjItem = Nothing

            Me.Close()
        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try

    End Sub
    ''' <summary>
    ''' Applies the entry to the selected order line. With digits typed, the quantity path runs. It
    ''' deletes the line for zero, range-checks other values, re-adds the line when the combo unit
    ''' differs from the snapshot, or replaces the quantity when only the digits differ. With no
    ''' digits typed, it changes only the unit.
    ''' </summary>
    Private Sub ProcessEnter()
        Try

            LblMessage.Text = ""
            Dim lstrUnit As String = ""

            Dim lstrMsg As String = "Field: " & strField & vbNewLine &
                        "Data:" & strData & vbNewLine


            ' Val reads the leading number of the combo text, so "2-CS" gives "2" and "0-SSU"
            ' gives "0".
            If strData = "" Then
                strField = "Unit"
                lstrUnit = Val(CboUnit.Text).ToString
            End If

            Select Case strField
                Case "Qty"

                    ' An entry of zero, such as "0" or "000", deletes the line instead of being
                    ' rejected. The range check then throws for anything else outside 1 to 99,999,
                    ' which skips the reset and LoadUI at the end and leaves strData as typed.
                    If Val(strData) = 0 Then

                        If ObjSettings.ObjSelOrder.ObjLines.DeleteLine(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrLineNum) = False Then
                            frmParent.PlayBeep()
                        Else
                            frmParent.PlaySound("Deleted")
                        End If

                        Exit Select

                    ElseIf Val(strData) < 1 Or Val(strData) > 99999 Then
                        frmParent.PlayBeep()
                        Throw New Exception("Invalid quantity, it should be between 1 and 99,999.")
                    End If

                    If strData = StrNull Then Exit Select

                    ' A missing previous unit counts as 0, the standard sell unit, when compared
                    ' with the combo's number.
                    If mstrPrevUnit = StrNull Then mstrPrevUnit = "0"

                    ' A changed unit cannot be applied with the quantity in place, so the line is
                    ' deleted and added again with the new unit. For example, with the snapshot at
                    ' unit "0", combo "2-CS" and strData "12", line is deleted and item re-added
                    ' as 12 in unit 2. If AddItem fails after a successful delete, the line stays
                    ' removed.
                    If Val(CboUnit.Text) <> Val(mstrPrevUnit) Then

                        If ObjSettings.ObjSelOrder.ObjLines.DeleteLine(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrLineNum) = False Then
                            frmParent.PlayBeep()
                            Exit Select
                        End If

                        If ObjSettings.ObjSelOrder.ObjLines.AddItem(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, strData, Val(CboUnit.Text)) = False Then
                            frmParent.PlayBeep()
                            Exit Select
                        End If

                        frmParent.PlaySound("QtyUpdated")
                    Else

                        ' This is a plain string comparison, so "05" against a previous "5" counts
                        ' as a change and calls ReplaceQty.
                        If strData <> mstrPrevQty Then

                            If ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, strData, ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit) = False Then
                                frmParent.PlayBeep()
                                Exit Select
                            End If

                            frmParent.PlaySound("QtyUpdated")

                        ElseIf ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice <> mstrPrevPrice Then


                        ElseIf ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrCR = mstrPrevCR Then


                        End If

                    End If

                Case "Unit"

                    ' With no digits typed, the quantity stays as it is, and only a differing
                    ' combo unit is sent to UpdateUnit, along with the old unit.
                    If ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit = lstrUnit Then Exit Select

                    If ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem,
                                                                   ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit,
                                                                   lstrUnit) = False Then
                        frmParent.PlayBeep()
                    End If
            End Select

            ' Runs only when no exception was thrown: it clears the buffer and takes a new
            ' snapshot of the line, so a repeated Enter compares against the updated values.
            strData = ""
            LoadUI()

            blnSSU = True

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Switches the selection to unit 1. If nothing has been typed, the previous quantity is loaded
    ''' into the buffer, so that Enter re-adds the line in the new unit at the same quantity instead
    ''' of taking the unit-only path. Val of an empty or non-numeric item text is 0, which blocks
    ''' the switch.
    ''' </summary>
    Private Sub BtnEach_Click(sender As Object, e As EventArgs) Handles btnEach.Click
        Try

            If Val(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem) = 0 Then
                frmParent.PlayBeep()
                LblMessage.Text = "Enter a valid item number before selecting each."
            Else

                Try
                    mintSelUnit = 1
                    If TxtQty.Text = "" Then
                        Me.strData = mstrPrevQty
                        TxtQty.Text = strData

                    End If
                Catch ex As Exception
                    mintSelUnit = 0
                End Try

                ' Setting the label before RefreshUnit is repeated inside RefreshUnit. RefreshUnit
                ' also moves the combo selection, and ProcessEnter reads that selection.
                lblUM.Text = StrUM(mintSelUnit)
                RefreshUnit()
            End If

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the Each button for unit 0. RefreshUnit then selects "0-SSU", so Enter compares 0
    ''' against the snapshot unit.
    ''' </summary>
    Private Sub BtnSSU_Click(sender As Object, e As EventArgs) Handles BtnSSU.Click
        Try

            If Val(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem) = 0 Then
                frmParent.PlayBeep()
                LblMessage.Text = "Enter a valid item number before selecting unit."
            Else

                Try
                    mintSelUnit = 0
                    If TxtQty.Text = "" Then
                        Me.strData = mstrPrevQty
                        TxtQty.Text = strData

                    End If
                Catch ex As Exception
                    mintSelUnit = 0
                End Try

                lblUM.Text = StrUM(mintSelUnit)
                RefreshUnit()
            End If

        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Returns the label text for a unit code. Unit 0 resolves to the standard sell unit's own name
    ''' when that unit is flagged "Y", and otherwise to "SSU". A code outside 0 to 4 gives "*", and
    ''' an exception gives "*E" with its message in LblMessage. The call also clears LblMessage,
    ''' which wipes any message shown just before it.
    ''' </summary>
    Private Function StrUM(pintUnit As Integer) As String

        Try

            LblMessage.Text = ""

            Select Case pintUnit
                Case 0
                    ' StrStdSell is matched against the integer cases by value, so for example "3"
                    ' with StrU3SS "Y" returns StrUM3, while an unrecognised value falls back to
                    ' "SSU".
                    Select Case mobjItem.StrStdSell
                        Case 1
                            If mobjItem.StrU1SS = "Y" Then
                                Return mobjItem.StrUM1
                            Else
                                Return "SSU"
                            End If
                        Case 2
                            If mobjItem.StrU2SS = "Y" Then
                                Return mobjItem.StrUM2
                            Else
                                Return "SSU"
                            End If
                        Case 3
                            If mobjItem.StrU3SS = "Y" Then
                                Return mobjItem.StrUM3
                            Else
                                Return "SSU"
                            End If
                        Case 4
                            If mobjItem.StrU4SS = "Y" Then
                                Return mobjItem.StrUM4
                            Else
                                Return "SSU"
                            End If
                        Case Else
                            Return "SSU"
                    End Select
                Case 1

                    ' On order types 1 and 5, a unit below the standard sell unit shows its own name even
                    ' when not flagged "Y". These are the units PopulateUnitCBO lists for those
                    ' types.
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM1
                    ElseIf mobjItem.StrU1SS = "Y" Then
                        Return mobjItem.StrUM1
                    Else
                        Return "SSU"
                    End If

                Case 2
                    ' For example, with order type "1", StrStdSell "3" and unit 2, 2 < 3 holds, so
                    ' StrUM2 is returned whatever StrU2SS says.
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM2
                    ElseIf mobjItem.StrU2SS = "Y" Then
                        Return mobjItem.StrUM2
                    Else
                        Return "SSU"
                    End If
                Case 3
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM3
                    ElseIf mobjItem.StrU3SS = "Y" Then
                        Return mobjItem.StrUM3
                    Else
                        Return "SSU"
                    End If
                Case 4
                    If (mstrOrderType = "1" Or mstrOrderType = "5") And pintUnit < Val(mobjItem.StrStdSell) Then
                        Return mobjItem.StrUM4
                    ElseIf mobjItem.StrU4SS = "Y" Then
                        Return mobjItem.StrUM4
                    Else
                        Return "SSU"
                    End If

                Case Else
                    Return "*"

            End Select

        Catch ex As Exception
            LblMessage.Text = ex.Message
            Return "*E"
        End Try

    End Function

    ''' <summary>
    ''' Order types "1" and "5" get the credit-style list, and every other type gets the list based
    ''' on the "Y" flags.
    ''' </summary>
    Private Function LoadUnitCBO() As Boolean
        Try

            If mstrOrderType = "1" Then
                PopulateUnitCBO(mobjItem, True)
            ElseIf mstrOrderType = "5" Then
                PopulateUnitCBO(mobjItem, True)
            Else
                PopulateUnitCBO(mobjItem, False)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the unit combo as "n-name" entries, the format RefreshUnit selects and ProcessEnter
    ''' reads back through Val. Units whose name is blank are left out in both modes.
    ''' </summary>
    Private Function PopulateUnitCBO(pobjItem As ClsSQLItem, Optional pblnCredit As Boolean = False) As Boolean


        Try
            LblMessage.Text = ""
            CboUnit.Items.Clear()

            ' Always added first, so index 0 is the standard sell unit and the list is never
            ' empty.
            CboUnit.Items.Add("0-SSU")

            ' Credit mode lists every unit numbered below the standard sell unit. The comparison
            ' is between strings, which for single-digit codes orders like the numbers: StrStdSell
            ' "3" passes the "1" and "2" checks, so units 1 and 2 are added.
            If pblnCredit = True Then
                If pobjItem.StrStdSell > "1" Then
                    If pobjItem.StrUM1.Trim.Length > 0 Then CboUnit.Items.Add("1-" & pobjItem.StrUM1)
                End If

                If pobjItem.StrStdSell > "2" Then
                    If pobjItem.StrUM2.Trim.Length > 0 Then CboUnit.Items.Add("2-" & pobjItem.StrUM2)
                End If

                If pobjItem.StrStdSell > "3" Then
                    If pobjItem.StrUM3.Trim.Length > 0 Then CboUnit.Items.Add("3-" & pobjItem.StrUM3)
                End If

                If pobjItem.StrStdSell > "4" Then
                    If pobjItem.StrUM4.Trim.Length > 0 Then CboUnit.Items.Add("4-" & pobjItem.StrUM4)
                End If
            Else

                ' Otherwise a unit is listed only if it is flagged "Y" and is not the standard
                ' sell unit itself, which "0-SSU" already stands for.
                If pobjItem.StrU1SS = "Y" Then
                    If pobjItem.StrStdSell <> "1" Then
                        If pobjItem.StrUM1.Trim.Length > 0 Then CboUnit.Items.Add("1-" & pobjItem.StrUM1)
                    End If
                End If

                If pobjItem.StrU2SS = "Y" Then
                    If pobjItem.StrStdSell <> "2" Then
                        If pobjItem.StrUM2.Trim.Length > 0 Then CboUnit.Items.Add("2-" & pobjItem.StrUM2)
                    End If
                End If

                If pobjItem.StrU3SS = "Y" Then
                    If pobjItem.StrStdSell <> "3" Then
                        If pobjItem.StrUM3.Trim.Length > 0 Then CboUnit.Items.Add("3-" & pobjItem.StrUM3)
                    End If
                End If

                If pobjItem.StrU4SS = "Y" Then
                    If pobjItem.StrStdSell <> "4" Then
                        If pobjItem.StrUM4.Trim.Length > 0 Then CboUnit.Items.Add("4-" & pobjItem.StrUM4)
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            LblMessage.Text = mstrError
            Return False
        End Try

    End Function
End Class
