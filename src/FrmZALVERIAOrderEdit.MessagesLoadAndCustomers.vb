' Handles status messages, sound and battery feedback, the two entry points that open the form for
' a new or an existing order, and choosing the order's customer. Dialog_Load and Dialog_Load_New
' call InitLoad, which sets mblnLoading so that CboCustomer_SelectedIndexChanged ignores combo
' changes during setup. They then refresh the grid and call FinalLoad, which loads the customer
' list and the totals tab and clears the flag before ShowDialog blocks. A customer can be chosen
' in the combo, typed into TxtCustNo and checked when the box loses focus, or picked in the search
' form. The combo, typed-number and search paths reach LoadCustomerDetails, which writes the
' number to ObjSettings.ObjSelOrder, saves the order, enables item entry and refreshes the grid
' and prices. Failures are kept in mstrError and shown through StrMessage or StrMessageBox.
Option Strict Off
Option Explicit On
Imports System.Drawing.Color

Partial Public Class FrmZALVERIAOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Double-clicking the message label shows ObjSettings.strDBCnnLog in a box and leaves the
    ''' label unchanged.
    ''' </summary>
    Private Sub LblMessage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblMessage.DoubleClick
        MsgBox(ObjSettings.strDBCnnLog)
    End Sub

    ''' <summary>
    ''' An empty or whitespace message with colour 0 clears LblMessage, so StrMessage("") removes
    ''' an earlier message. A colour greater than 0 adds the "Error : " prefix.
    ''' </summary>
    Private Sub StrMessage(pstrMessage As String, Optional pintColor As Integer = 0)
        ' Only a positive pintColor turns the label red. With a positive colour and an empty
        ' message, the earlier text stays and is only recoloured red.
        Dim clrMessage As Drawing.Color = Color.Black
        If pintColor > 0 Then
            clrMessage = Color.Red
            If pstrMessage.Trim.Length > 0 Then
                LblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                LblMessage.Text = pstrMessage
            Else
                LblMessage.Text = ""
            End If
        End If
        LblMessage.ForeColor = clrMessage

    End Sub

    ''' <summary>
    ''' Unlike StrMessage, an empty or whitespace message does nothing here, and the label colour is
    ''' never changed. A non-empty message sets the label and also opens a modal box, titled
    ''' gstrAppName plus " - Error" or " - Message", with the Information icon in both cases.
    ''' </summary>
    Private Sub StrMessageBox(pstrMessage As String, Optional pintColor As Integer = 0)
        If pstrMessage.Trim.Length > 0 Then
            If pintColor > 0 Then
                LblMessage.Text = "Error : " & pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
            Else
                LblMessage.Text = pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
            End If
        End If

    End Sub
    ''' <summary>
    ''' The sounds object is created once and reused on later calls. A constructor failure is shown
    ''' in red and the function returns False.
    ''' </summary>
    Private Function InitSounds() As Boolean
        Try
            If mclsSounds Is Nothing Then
                mclsSounds = New ClsSELTAVOSounds
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A failure of Beep is reported in a message box rather than through the label.
    ''' </summary>
    Public Sub PlayBeep()
        Try
            Beep()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Nothing plays unless ChkAudio is checked. The name is trimmed only on the left, so a name
    ''' with a trailing space falls to Case Else and plays Beep1. Any playback error is silently
    ''' ignored.
    ''' </summary>
    Public Sub PlaySound(pstrSound As String)
        Try
            ' Background mode returns as soon as playback starts, so the caller carries on while
            ' the sound plays.
            Dim pintAudioPlayMode As Short = AudioPlayMode.Background
            If pintAudioPlayMode < 0 Then pintAudioPlayMode = 0
            If ChkAudio.Checked Then
                Select Case LTrim(pstrSound)
                    Case "QtyUpdated" : My.Computer.Audio.Play(My.Resources.QtyUpdated, pintAudioPlayMode)
                    Case "NotFound" : My.Computer.Audio.Play(My.Resources.NotFound, pintAudioPlayMode)
                    Case "1" : My.Computer.Audio.Play(My.Resources.One, pintAudioPlayMode)
                    Case "2" : My.Computer.Audio.Play(My.Resources.Two, pintAudioPlayMode)
                    Case "3" : My.Computer.Audio.Play(My.Resources.Three, pintAudioPlayMode)
                    Case "4" : My.Computer.Audio.Play(My.Resources.Four, pintAudioPlayMode)
                    Case "5" : My.Computer.Audio.Play(My.Resources.Five, pintAudioPlayMode)
                    Case "6" : My.Computer.Audio.Play(My.Resources.Six, pintAudioPlayMode)
                    Case "7" : My.Computer.Audio.Play(My.Resources.Seven, pintAudioPlayMode)
                    Case "8" : My.Computer.Audio.Play(My.Resources.Eight, pintAudioPlayMode)
                    Case "9" : My.Computer.Audio.Play(My.Resources.Nine, pintAudioPlayMode)
                    Case "10" : My.Computer.Audio.Play(My.Resources.Ten, pintAudioPlayMode)
                    Case "Click" : My.Computer.Audio.Play(My.Resources.KeyClick, pintAudioPlayMode)
                    Case "Enter" : My.Computer.Audio.Play(My.Resources.GoodScan, pintAudioPlayMode)
                    Case "Break" : My.Computer.Audio.Play(My.Resources.Odd, pintAudioPlayMode)
                    Case "Deleted" : My.Computer.Audio.Play(My.Resources.Even, pintAudioPlayMode)
                    Case Else : My.Computer.Audio.Play(My.Resources.Beep1, pintAudioPlayMode)   'system default; Beep1
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The charge decides what is shown. A negative value means no battery and hides both controls.
    ''' Below 20 shows a red label, 20 to 99 shows green, and 100 or more hides both. For example,
    ''' 15 shows red "Battery: 15%" and 55 shows green "Battery: 55%". CInt rounds first, so 19.6
    ''' becomes 20 and is shown in green.
    ''' </summary>
    Private Sub CheckBatteryLife()
        Try
            Dim pintBatteryCharge As Integer = CInt(CheckBatteryPercent())
            If pintBatteryCharge < 0 Then
                PicAutoSave.Visible = False
                LblBattery.Visible = False
                LblBattery.ForeColor = Color.Black
                LblBattery.Text = "Battery: None"
            ElseIf pintBatteryCharge < 20 Then
                PicAutoSave.Visible = True
                LblBattery.Visible = True
                LblBattery.ForeColor = Color.Red
                LblBattery.Text = "Battery: " & pintBatteryCharge & "%"
            ElseIf pintBatteryCharge < 100 Then
                PicAutoSave.Visible = True
                LblBattery.Visible = True
                LblBattery.ForeColor = Color.Green
                LblBattery.Text = "Battery: " & pintBatteryCharge & "%"
            Else
                PicAutoSave.Visible = False
                LblBattery.Visible = False
                LblBattery.ForeColor = Color.Black
                LblBattery.Text = "Battery: 100%"
            End If
        Catch ex As Exception
            ' A failure here is shown in black as a plain message, not as an error.
            StrMessage(ex.Message, 0)
        End Try
    End Sub
    Private Sub PicAutoSave_DoubleClick(sender As Object, e As EventArgs) Handles PicAutoSave.DoubleClick
        Try
            MsgBox(strBatteryMessage)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The grid refresh runs between InitLoad and FinalLoad, so mblnLoading is still True while it
    ''' runs. With logging on, the loading note goes through StrMessageBox with colour 1, so it pops
    ''' up a modal box titled " - Error". ShowDialog blocks until the form closes.
    ''' </summary>
    Public Sub Dialog_Load_New()
        Try
            InitLoad()
            Text = "CALRODOR Express - New Order"
            If ObjSettings.BlnWriteToLog Then StrMessageBox("Loading- new order", 1)
            RefreshGridNew()
            FinalLoad()
            WindowState = FormWindowState.Maximized
            ShowDialog()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    Public Sub Dialog_Load(pstrOrdNum As String)
        Try
            ' The number is stored before the branch. A blank or whitespace number takes the
            ' new-order path instead. Unlike that path, the edit path does not maximize the
            ' window.
            mstrOrdNum = pstrOrdNum
            If mstrOrdNum.Trim.Length <= 0 Then
                Dialog_Load_New()
            Else
                InitLoad()
                Text = "CALRODOR Express - Order Edit"
                If ObjSettings.BlnWriteToLog Then StrMessageBox("Loading- previous order", 1)
                ' A failed load throws with mstrError, which skips FinalLoad and ShowDialog, so
                ' the form is not shown and the catch reports the error.
                If Not LoadPreviousOrder() Then
                    If ObjSettings.BlnWriteToLog Then StrMessageBox("*** Error Loading- previous order", 1)
                    Throw New Exception(mstrError)
                End If
                FinalLoad()
                ShowDialog()
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' mblnLoading stays True from here until FinalLoad has loaded customers and totals. Failures
    ''' in these steps are swallowed, so loading goes on.
    ''' </summary>
    Private Sub InitLoad()
        Try
            mblnLoading = True
            StrMessage("")
            ResetItemDetails()
            CheckBatteryLife()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub FinalLoad()
        Try
            ' A failure in either load jumps to the catch, which clears mblnLoading and shows the
            ' message in a plain box. The exception does not leave FinalLoad, so the caller still
            ' reaches ShowDialog.
            If Not LoadCustomers() Then
                If ObjSettings.BlnWriteToLog Then StrMessageBox("*** Error Loading- customer tab", 1)
                Throw New Exception(mstrError)
            End If
            If Not LoadTotalTab() Then
                If ObjSettings.BlnWriteToLog Then StrMessageBox("*** Error Loading- total tab", 1)
                Throw New Exception(mstrError)
            End If

            mblnLoading = False

            ' In customer mode the first combo entry is forced and the customer controls are
            ' locked. Because mblnLoading is already False, setting SelectedIndex here runs the
            ' change handler, which loads that entry's details.
            If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteCustomer Then
                CboCustomer.SelectedIndex = 0
                ChkShowAll.Visible = False
                BtnCustSearch.Visible = False
                TxtCustNo.Enabled = False
                CboCustomer.Enabled = False
            Else
                ChkShowAll.Visible = True
                BtnCustSearch.Visible = True
                TxtCustNo.Enabled = True
                CboCustomer.Enabled = True
            End If

            If ObjSettings.BlnWriteToLog Then StrMessageBox("Show Dialog", 1)
            ChkAudio.Checked = ObjSettings.BlnAudioFeedback
            ' Focus moves to item entry only when a customer number is already filled in.
            If Len(TxtCustNo.Text) > 0 Then
                TxtEnteredData.Select()
            End If

        Catch ex As Exception
            mblnLoading = False
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The order is reloaded by refreshing the grid and prices and enabling item entry. A failure
    ''' returns False with the message in mstrError, which Dialog_Load rethrows.
    ''' </summary>
    Private Function LoadPreviousOrder() As Boolean
        Try
            RefreshGridNew()
            UpdatePrices()
            EnableOrder(True)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    Private Sub ChkShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles ChkShowAll.CheckedChanged
        ' With no customer chosen, the flag stops the change handler while the list is rebound.
        ' The flag is cleared afterwards in every case.
        If CboCustomer.Text.Trim = "" Then mblnLoading = True
        LoadCustomers()
        mblnLoading = False
    End Sub
    Private Sub CboCustomer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCustomer.SelectedIndexChanged
        Try
            StrMessage("")
            If mblnLoading Then Exit Sub
            ' The combo text is split as "name:number". Text without a colon makes index 1 throw,
            ' and the catch shows this as an error before any details load.
            Dim pdblCustNum As Double = Val(CboCustomer.Text.Split(":"c)(1))
            If Not LoadCustomerDetails(CboCustomer.Text) Then
                Throw New Exception(mstrError)
            End If
            If Len(TxtCustNo.Text) > 0 Then
                TxtEnteredData.Select()
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub
    ''' <summary>
    ''' The order's customer number is held in mstrPrevCustNum while the combo is rebound to the
    ''' customer table, filtered by ChkShowAll. That customer is then reselected and found in the
    ''' combo by its "name:number" prefix. The closing LoadCustomerDetails call saves the order and
    ''' refreshes the grid, and its failures are ignored. False is returned only when loading or
    ''' binding the list fails.
    ''' </summary>
    Private Function LoadCustomers() As Boolean
        Try
            StrMessage("")
            mstrPrevCustNum = ObjSettings.ObjSelOrder.StrCustNum
            If Not ObjSettings.ObjCustomers.LoadCustomersWithPricing(ChkShowAll.Checked, mstrPrevCustNum) Then
                Throw New Exception("Failed to load customers, download files again if problem persists.")
            End If
            ' Rebinding can raise SelectedIndexChanged, and mblnLoading decides whether that
            ' handler acts.
            CboCustomer.DataSource = ObjSettings.ObjCustomers.Dt
            CboCustomer.DisplayMember = "NameNum"

            ' Reselection is skipped when no previous number is held, so the current selection
            ' stays.
            If mstrPrevCustNum.Trim.Length > 0 AndAlso ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> mstrPrevCustNum Then
                ObjSettings.ObjCustomers.SelectCustomer(mstrPrevCustNum)
                ObjSettings.ObjSelOrder.StrCustNum = mstrPrevCustNum
            End If


            If ObjSettings.ObjSelOrder.StrCustNum.Trim.Length > 0 Then
                Dim pstrPrevCust As String = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer & ":" & ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                TxtCustNo.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                If pstrPrevCust.Trim.Length > 0 Then
                    Try
                        ' FindString gives -1 when no item starts with the text, which clears the
                        ' selection. The catch falls back to the first item for other failures.
                        CboCustomer.SelectedIndex = CboCustomer.FindString(pstrPrevCust)
                    Catch ex As Exception
                        CboCustomer.SelectedIndex = 0
                    End Try
                End If
            Else
                ' With no customer on the order, the combo shows no selection.
                CboCustomer.SelectedIndex = -1
            End If


            CboCustomer.Select()
            Try
                LoadCustomerDetails(ObjSettings.ObjCustomers.ObjSelCustomer.StrNum)
            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes either the combo string "name:number" or a bare number and cuts off a "($)" marker
    ''' after the number. For example, "Shop:000123($)" gives "000123". The customer is reloaded
    ''' only when the number differs from the current selection. CInt drops leading zeros for that
    ''' lookup, while the padded text goes to TxtCustNo and the order.
    ''' </summary>
    Public Function LoadCustomerDetails(pstrNameNum As String) As Boolean
        Try
            Dim pstrCustNum As String = ""
            Dim pintDelimiter As Integer = 0
            pintDelimiter = pstrNameNum.IndexOf(":")
            Dim pintIndex As Integer
            Try
                ' A colon at position 0 is treated as no delimiter, so ":123" is used whole and
                ' fails CInt below.
                If pintDelimiter > 0 Then
                    pstrCustNum = pstrNameNum.Split(":"c)(1)
                Else
                    pstrCustNum = pstrNameNum
                End If
            Catch ex As Exception
                ' If splitting fails, the number held by the last LoadCustomers call is used.
                pstrCustNum = mstrPrevCustNum
            End Try

            pintIndex = pstrCustNum.IndexOf("($)")
            If pintIndex > 0 Then pstrCustNum = pstrCustNum.Substring(0, pintIndex)

            If ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then ObjSettings.ObjCustomers.ObjSelCustomer = New ClsSQLCustomer
            ' Non-numeric text makes CInt throw, and this ends as a False return with the message
            ' shown.
            If ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> pstrCustNum AndAlso Not ObjSettings.ObjCustomers.ObjSelCustomer.LoadCustomer(CInt(pstrCustNum)) Then
                Throw New Exception("couldn't load customer")
            End If
            TxtCustNo.Text = pstrCustNum
            lblCustomer.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer
            ObjSettings.ObjSelOrder.StrCustNum = pstrCustNum


            ' The order is saved on every call, including the one at the end of LoadCustomers.
            If Not ObjSettings.ObjSelOrder.SaveOrder Then
                Throw New Exception(ObjSettings.ObjSelOrder.StrError)
            End If

            EnableOrder(True)

            ' A number with no combo entry still loads, but the label says the customer is not in
            ' the file.
            If CboCustomer.SelectedItem Is Nothing Then
                lblCustomer.Text = "Customer is not in File (" & TxtCustNo.Text & ")"
            End If
            RefreshGridNew()
            UpdatePrices()

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The search form is created, shown through its Dialog_Load, then closed and discarded, so
    ''' nothing carries over between searches. If a customer name differs from StrNull afterwards,
    ''' its number goes to the order and LoadCustomers rebinds and selects it. The cursor is reset
    ''' after the Try, so it returns to the arrow even on failure.
    ''' </summary>
    Private Sub BtnCustSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCustSearch.Click
        Try
            StrMessage("")

            Me.BtnCustSearch.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If FrmCustSearch Is Nothing Then FrmCustSearch = New FrmDEPCustSearch
            If FrmCustSearch.frmParent2 Is Nothing Then FrmCustSearch.frmParent2 = Me
            FrmCustSearch.Dialog_Load(ChkShowAll.Checked)
            FrmCustSearch.Close()
            FrmCustSearch = Nothing

            If ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer <> StrNull Then
                StrMessage("Customer selected " & ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer)
                ObjSettings.ObjSelOrder.StrCustNum = ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                LoadCustomers()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
        BtnCustSearch.Cursor = System.Windows.Forms.Cursors.Arrow

    End Sub

    Private Sub TxtCustNo_DoubleClick(sender As Object, e As EventArgs) Handles TxtCustNo.DoubleClick
        Load10Key("Cust")
    End Sub

    Private Sub TxtCustNo_GotFocus(sender As Object, e As EventArgs) Handles TxtCustNo.GotFocus
        TxtCustNo.SelectAll()
    End Sub

    ''' <summary>
    ''' Enter on an empty box beeps and prompts. Enter with a number does nothing here, because
    ''' lookup happens in the Validated handler. Other keys only record their key code in mstrError.
    ''' </summary>
    Private Sub TxtCustNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCustNo.KeyDown
        Try
            Dim pstrCustomerNum As String = TxtCustNo.Text.Trim
            Select Case e.KeyCode
                Case Keys.Enter
                    If pstrCustomerNum.Length = 0 Then
                        PlayBeep()
                        StrMessage("Enter a customer to initiate the order.")
                        Exit Sub
                    End If
                Case Else
                    mstrError = e.KeyCode
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)

        End Try

    End Sub

    Private Sub TxtCustNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCustNo.KeyPress
        Try
            Dim pstrCustomerNum As String = TxtCustNo.Text.Trim
            Dim pstrMssg As String = "Customer Number"
            ' The limit counts the trimmed current text less any selected text, so a seventh digit
            ' is refused unless it replaces selected text.
            Dim pintMaxCustNumLen As Integer = 6

            ' Enter is swallowed so no character is inserted, Backspace passes, and other
            ' non-digits are refused. For example, "123456" with nothing selected gives 6-0>=6, so
            ' the digit is refused. With "56" selected it gives 6-2=4, so the digit is accepted.
            Select Case e.KeyChar
                Case vbCr
                    e.Handled = True
                Case "0" To "9"
                    If pstrCustomerNum.Length - TxtCustNo.SelectionLength >= pintMaxCustNumLen Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage(pstrMssg & " cannot be greater than " & pintMaxCustNumLen.ToString & " numbers.")
                    End If
                Case Chr(Keys.Back)
                Case Else
                    PlayBeep()
                    e.Handled = True
                    StrMessage("Not a valid number (" & e.KeyChar & ")")
                    Exit Sub
            End Select


        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)

        End Try
    End Sub

    ''' <summary>
    ''' Leaving the box enables item entry only when validation succeeds. On failure only mstrError
    ''' is set, and no message is shown here.
    ''' </summary>
    Private Sub TxtCustNo_Validated(sender As Object, e As EventArgs) Handles TxtCustNo.Validated
        Try

            If Not ValidateCustomer() Then
                EnableOrder(False)
            Else
                EnableOrder(True)
            End If


        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Val of "" or "0" is 0, which counts as blank. Shorter numbers are padded to six digits, so
    ''' "123" becomes "000123" before lookup. The list is then matched to the loaded customer, or
    ''' replaced with one "name padded to 35:number" entry. Replacing it unbinds the table until
    ''' LoadCustomers rebinds it. Setting SelectedIndex here runs the change handler, which loads
    ''' details again from the combo text.
    ''' </summary>
    Private Function ValidateCustomer() As Boolean
        Try
            Dim pstrCustNum As String = TxtCustNo.Text
            If Val(pstrCustNum) = 0 Then
                Throw New Exception("Customer number can't be blank.")
            End If

            If pstrCustNum.Trim.Length < 6 Then pstrCustNum = pstrCustNum.PadLeft(6, "0"c)

            If Not LoadCustomerDetails(pstrCustNum) Then
                Throw New Exception(mstrError)
            End If
            Dim pintIndex As Integer = -1

            If ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> StrNull Then
                pintIndex = CboCustomer.FindString(ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer & ":" & ObjSettings.ObjCustomers.ObjSelCustomer.StrNum)
                If pintIndex >= 0 Then
                    CboCustomer.SelectedIndex = pintIndex
                Else
                    CboCustomer.DataSource = Nothing
                    CboCustomer.Items.Clear()
                    Dim pstrCustName As String = ""
                    pstrCustName = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer
                    ' When the name equals StrNull, nothing is added, so setting index 0 on the
                    ' empty list throws and the function returns False.
                    If pstrCustName <> StrNull Then
                        CboCustomer.Items.Add(pstrCustName.PadRight(35, " "c) & ":" & pstrCustNum)
                    End If
                    CboCustomer.SelectedIndex = 0
                End If
            Else
                CboCustomer.DataSource = Nothing
                CboCustomer.Items.Clear()
                Dim pstrDefault As String = "Not In File"
                CboCustomer.Items.Add(pstrDefault.PadRight(35, " "c) & ":" & pstrCustNum)
                CboCustomer.SelectedIndex = 0
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    ''' <summary>
    ''' grpItemEntry always follows the flag. The scanner buttons are shown only when
    ''' ValidScannerForLoad is true, and only then are they enabled or disabled with the flag.
    ''' </summary>
    Private Sub EnableOrder(pbln As Boolean)
        Try
            grpItemEntry.Enabled = pbln
            If ValidScannerForLoad() Then
                BtnScannerDump.Enabled = pbln
                BtnScannerClear.Enabled = pbln
                BtnScannerDump.Visible = True
                BtnScannerClear.Visible = True
            Else
                BtnScannerDump.Visible = False
                BtnScannerClear.Visible = False
            End If


        Catch ex As Exception
            mstrError = ex.Message
        End Try

    End Sub

End Class
