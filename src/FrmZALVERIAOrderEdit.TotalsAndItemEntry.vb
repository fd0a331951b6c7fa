' Keeps order totals in step with the DgLines grid and turns typed or scanned text into new order
' lines. Keystrokes in TxtEnteredData set mblnContainsAlpha, and Enter passes the trimmed text to
' ProcessEnteredData. That method treats the entry as an item/UPC or as a quantity, and the
' selected order's IntType picks the order, credit or other validation path. A lookup replaces the
' shared mobjItem2, fills the item labels and the unit combo, and adds a line with quantity 1. A
' short numeric entry typed next is sent to ValidateQty for the item remembered in mstrItemUPC.
' Most methods catch their own errors and report them through mstrError and StrMessage instead of
' passing them on.
Partial Public Class FrmZALVERIAOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the header dialog modally and gives it the audio setting and this form's DgLines grid
    ''' object. Any exception from building or showing the dialog appears in a message box.
    ''' </summary>
    Private Sub BtnHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHeader.Click
        'Ability to update header information for an order
        Try
            Dim objEditOrderHeader As New DiaZALVERIAOrderHeader
            objEditOrderHeader.BlnPlayAudio = ChkAudio.Checked
            objEditOrderHeader.DgLines = DgLines
            objEditOrderHeader.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' public call to this routine to refresh order totals
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshTotals()
        ' The Boolean from LoadTotalTab is discarded, so callers cannot tell whether the refresh
        ' failed; a failure only shows through StrMessage.
        LoadTotalTab()
    End Sub

    ''' <summary>
    ''' Rebuilds the line count, piece count and pricing-problem label from the grid, then enables
    ''' or disables order export. Returns True on success and False after reporting the error.
    ''' </summary>
    Private Function LoadTotalTab() As Boolean
        Try
            'count of items with pricing problems
            Dim intProblem As Int32 = 0
            StrMessage("", 0) 'clear out any messages
            ' The line count is the grid's RowCount. Every row is visited in the loop below.
            LblItemCnt.Text = DgLines.RowCount
            LblPieceCnt.Text = "0"
            Dim intQty As Int32 = 0 'total quantity of items on order
            Dim sngPrice As Single = 0 'total of prices 
            For intCtr As Integer = 0 To DgLines.RowCount - 1
                ' A null Qty adds nothing, so rows with quantities 2, null and 5 give a piece
                ' count of 7.
                If DgLines.Rows(intCtr).Cells("Qty").Value IsNot DBNull.Value Then
                    intQty += DgLines.Rows(intCtr).Cells("Qty").Value
                End If
                ' A line counts as a pricing problem when its Price is DBNull or when Val reads it
                ' as 0, so a price of "0.00" is counted. Only the remaining lines are added to
                ' sngPrice.
                If DgLines.Rows(intCtr).Cells("Price").Value Is DBNull.Value Then
                    intProblem += 1
                ElseIf Val(DgLines.Rows(intCtr).Cells("Price").Value) = 0 Then
                    intProblem += 1
                Else
                    sngPrice += DgLines.Rows(intCtr).Cells("Price").Value
                End If
            Next
            LblPieceCnt.Text = intQty.ToString

            'display items with bad pricing (order lines)
            If intProblem > 0 Then
                LblProblemItems.Text = "Lines without pricing: " & intProblem
                LblProblemItems.Visible = True
            Else
                LblProblemItems.Text = "Lines without pricing: "
                LblProblemItems.Visible = False
            End If

            ' Both tests read the totals back from the labels just set. An order with no lines, or
            ' with lines whose quantities add to 0, is unchecked and locked. Otherwise export is
            ' checked again on every refresh, which undoes any earlier unchecking by the user.
            If Val(LblItemCnt.Text) = 0 Then 'if there are no detail lines, don't allow them to export the order
                ChkExportOrder.Checked = False
                ChkExportOrder.Enabled = False
            ElseIf Val(LblPieceCnt.Text) = 0 Then 'if there are no lines with piece count entered, don't allow them to export the order
                ChkExportOrder.Checked = False
                ChkExportOrder.Enabled = False
            Else
                ChkExportOrder.Checked = True
                ChkExportOrder.Enabled = True
            End If
            ' The battery check runs after each successful totals refresh.
            CheckBatteryLife()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recalculates the order total and carton count from the Extended and UM columns. Any error in
    ''' the outer block is swallowed, and the labels keep their previous values.
    ''' </summary>
    Public Sub UpdatePrices()
        Try
            'Recalculate totals tab
            Dim sngExtended As Single = 0 'extended price
            Dim sngPrice As Single = 0 'single order line price
            Dim sngTotal As Single = 0 'total order price
            Dim intNonPriced As Int32 = 0 'total lines without a price
            Dim sngCtns As Single = 0

            For lngLine As Integer = 0 To DgLines.RowCount - 1
                Try
                    ' Only an Extended value that makes Val throw is counted as non-priced. Text
                    ' that Val reads as 0 is summed as 0 and is not counted.
                    sngExtended = Val(DgLines.Rows(lngLine).Cells("Extended").Value)

                Catch
                    'increment the count of non-priced items
                    intNonPriced += 1
                    sngExtended = 0
                End Try
                sngPrice += Val(sngExtended.ToString("N2"))
                sngTotal += sngExtended
                ' Cartons add the Qty of rows whose UM is exactly "CTN". Rows CTN 3, EA 10 and CTN
                ' 2 give "Cartons: 5".
                If DgLines.Rows(lngLine).Cells("UM").Value = "CTN" Then
                    sngCtns += Val(DgLines.Rows(lngLine).Cells("Qty").Value)
                End If
            Next

            'display items with bad pricing (order lines)
            If intNonPriced > 0 Then
                ' This writes the same label that LoadTotalTab writes, so whichever method ran
                ' last decides the shown count.
                LblProblemItems.Text = "Lines without pricing: " & intNonPriced
                LblProblemItems.Visible = True
            Else
                LblProblemItems.Text = "Lines without pricing: "
                LblProblemItems.Visible = False
            End If
            ' The total adds the unrounded Extended values and is formatted to two decimals only
            ' for display.
            LblOrdTot.Text = sngTotal.ToString("N2")
            LblTotCtns.Text = "Cartons: " & sngCtns.ToString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Screens each character before it reaches the entry box. Non-digits mark the entry as a UPC,
    ''' and a length limit applies.
    ''' </summary>
    Private Sub TxtEnteredData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEnteredData.KeyPress
        Try
            Dim strTemp As String = TxtEnteredData.Text.Trim
            ' The check sees the trimmed text before the new key is added. With a limit of 15, a
            ' 16th character is still accepted and the 17th is blocked with a beep.
            Dim intLength As Int32 = 15
            Select Case e.KeyChar
                ' Enter is marked handled so no character is inserted. KeyDown, which fires before
                ' KeyPress, has already run the entry.
                Case ChrW(13)
                    'ignore the enter key on this screen and let the keydown event deal with it
                    e.Handled = True
                Case "0"c, "1"c, "2"c, "3"c, _
                        "4"c, "5"c, "6"c, "7"c, _
                        "8"c, "9"c
                    If strTemp.Length > intLength Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage("UPC cannot be greater than " & intLength.ToString & " numbers.", 0)
                    End If
                ' Backspace passes through without touching mblnContainsAlpha or the length check.
                Case ChrW(Keys.Back)
                    'ignore backspace
                Case Else
                    ' Any other character, including letters, spaces and punctuation, sets the
                    ' flag. The flag stays set until ProcessEnteredData clears it after a UPC
                    ' lookup, so deleting the letter does not reset it.
                    mblnContainsAlpha = True
                    If strTemp.Length > intLength Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage("UPC cannot be greater than " & intLength.ToString & " chars.", 0)
                    End If
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the trimmed text on every key down, but processes it only when Enter is pressed.
    ''' </summary>
    Private Sub TxtEnteredData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEnteredData.KeyDown
        Try
            'capture the text that was entered
            mstrEnteredData = TxtEnteredData.Text.Trim
            Select Case e.KeyCode

                Case Keys.Enter
                    ProcessEnteredData(mstrEnteredData)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtEnteredData_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEnteredData.Validated

    End Sub

    ''' <summary>
    ''' A double-click opens the on-screen number pad for entering an item.
    ''' </summary>
    Private Sub TxtEnteredData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEnteredData.DoubleClick
        'open virtual numpad
        Load10Key("Item")
    End Sub
    ''' <remarks>
    ''' pintUnit = 0 allows calls without a unit passed
    ''' </remarks>
    Public Function ProcessEnteredData(ByVal pstr As String, Optional ByVal pintUnit As Int32 = 0) As Boolean
        ' The length is computed before the Try. A null pstr therefore throws to the caller
        ' instead of being reported here.
        Dim intLength As Int32 = pstr.Trim.Length
        Try
            If intLength = 0 Then
                ' An empty entry is rejected through the catch below: beep, message, and the entry
                ' box is refocused.
                Throw New Exception("Enter item/upc number before pressing Enter")
            End If
            'the mblnContainsAlpha is set in the keypress event to check entered data text
            'everytime a new character is entered
            If mblnContainsAlpha = True Then
                'we better have an upc of some kind entered
                mstrItemUPC = pstr.Trim
                ' Order type 0 goes to the order path, which can take a unit. Type 1 goes to
                ' credit, and any other value goes to the other path.
                Select Case ObjSettings.ObjSelOrder.IntType
                    Case 0
                        ValidateItemForOrder(mstrItemUPC, pintUnit)
                    Case 1
                        ValidateItemForCredit(mstrItemUPC)
                    Case Else
                        ValidateItemForOther(mstrItemUPC)
                End Select
                ' The flag is cleared only here, after a UPC lookup, so the next entry starts as
                ' numeric again.
                mblnContainsAlpha = False
            Else
                'if there's no alpha character entered, then the user entered
                'a quantity number or an item number
                If intLength < 4 Then
                    'we have a quantity
                    If mstrItemUPC.Trim.Length = 0 Then
                        ' Entries of one to three digits are quantities for the item looked up
                        ' last. "12" sets quantity 12, while "1234" is looked up as an item. A
                        ' quantity with no prior item is rejected.
                        Throw New Exception("Enter item/upc number before entering a quantity")
                    End If
                    mintQty = Val(pstr.Trim)
                    ' Val reads the trimmed text, so "5" becomes 5.
                    ValidateQty(mintQty)
                Else
                    'we have an item number, need to use the old determine
                    'logic
                    mstrItemUPC = pstr.Trim
                    ' Four or more digits are looked up as an item, using the same routing as a
                    ' UPC. pintUnit is forwarded only on the order path.
                    Select Case ObjSettings.ObjSelOrder.IntType
                        Case 0
                            ValidateItemForOrder(mstrItemUPC, pintUnit)
                        Case 1
                            ValidateItemForCredit(mstrItemUPC)
                        Case Else
                            ValidateItemForOther(mstrItemUPC)
                    End Select
                End If
            End If
            ' True means the entry was routed without an exception here. The validation methods
            ' catch their own failures, so a failed lookup still returns True.
            Return True
        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            ' On failure the entry box is cleared and refocused for the next scan.
            FocusOnEnteredDataBox(pstr)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the cursor back in the entry box and empties it. Any error is ignored so that
    ''' refocusing can never interrupt the caller.
    ''' </summary>
    Private Sub FocusOnEnteredDataBox(ByVal pstr As String)
        Try
            TxtEnteredData.Focus()
            TxtEnteredData.Text = ""
            TxtEnteredData.Select(0, pstr.Length)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the entry and adds it as a new line with quantity 1. If the lookup fails, it starts
    ''' a search with the original text.
    ''' </summary>
    Public Sub ValidateItemForOrder(ByVal pstr As String, Optional ByVal pintUnit As Int32 = 0)
        Try
            If GetItemDetailsForOrder(pstr) Then
                If Me.mobjItem2.StrItemNum.Length > 0 Then
                    ' The line is added under the looked-up item number, not the scanned UPC,
                    ' whenever the item has one.
                    pstr = Me.mobjItem2.StrItemNum.Trim
                End If
                'force everything in as a qty of 1
                'they can adjust the qty after adding the item
                If pintUnit > 0 Then
                    ' A unit above 0 adds the line in that unit. Unit 0, the default, uses the
                    ' plain add.
                    AddItemLineNewWithUnit(pstr, 1, pintUnit)
                Else
                    AddItemLineNew(pstr, 1)
                End If
                FocusOnEnteredDataBox(pstr)
            Else
                ' GetItemDetailsForOrder also returns False when its checks throw, for example
                ' when the user declines a prompt, so the search runs in those cases too.
                PerformSearch(pstr)
            End If

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the entry into a new mobjItem2 and shows its description, retail pack, on-hand
    ''' quantity and last order. Returns True only for an item that passes CanItemBeOrdered.
    ''' </summary>
    Private Function GetItemDetailsForOrder(ByVal pstr As String) As Boolean
        Dim blnDone As Boolean = False
        Dim strMessage As String = ""
        Try

            ' Each step of the lookup is appended to the shared strDBCnnLog text.
            ObjSettings.strDBCnnLog &= "GetItemDetailsForOrder: " & vbNewLine
            ' The previous item is cleaned up first, so mobjItem2 always reflects the latest
            ' lookup, even when that lookup fails.
            If Me.mobjItem2 IsNot Nothing Then
                ObjSettings.strDBCnnLog &= "...clean up mobjItem2 " & vbNewLine
                Me.mobjItem2.Cleanup()
                Me.mobjItem2 = Nothing
            End If
            Me.mobjItem2 = New ClsSQLItem
            ' A six-character entry is tried as an item number first. If LoadItem fails, it falls
            ' through to the broader lookup below.
            If pstr.Length = 6 Then
                'if pstr is a 6 digit number, then we try it as a item number first
                If mobjItem2.LoadItem(pstr) Then
                    ObjSettings.strDBCnnLog &= "...LoadItem: " & pstr & "." & vbNewLine
                    LblItemDescription.Text = Me.mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & Me.mobjItem2.StrRtlPak.Trim

                    LblQOH.Text = "QOH: " & Me.mobjItem2.StrSSUQOH.Trim
                    LblQty.Text = " "
                    Try
                        ' A failed last-order lookup is ignored and leaves the label as it was.
                        LblLastOrdered.Text = Me.mobjItem2.GetLastOrder(Me.TxtCustNo.Text, TxtEnteredData.Text)
                    Catch ex As Exception

                    End Try
                    ' CanItemBeOrdered may prompt the user and may replace mobjItem2 with a
                    ' substitute. A refusal becomes an exception, and the catch turns it into a
                    ' False result.
                    If CanItemBeOrdered(strMessage) = False Then
                        Throw New Exception(strMessage)
                    End If
                    ' The unit combo is filled from the item as it stands after any substitute
                    ' swap.
                    LoadUnitCBOForOrder(mobjItem2)
                    Return True
                End If
            End If
            ' blnDone is never set in this function, so every entry not returned above reaches the
            ' broader lookup.
            If blnDone = False Then

                ObjSettings.strDBCnnLog &= "...FindViaCALRODORLogic: " & pstr & "." & vbNewLine
                Me.mobjItem2.FindViaCALRODORLogic(pstr, "None")

                ' A non-empty description means the lookup produced a result. The "Not in File"
                ' texts still continue if the user confirms, so an item not on file can be added.
                If Me.mobjItem2.StrItem.Trim.Length > 0 Then
                    If (Me.mobjItem2.StrItem = "Not in File" Or Me.mobjItem2.StrItem = "Item Not in File") Then
                        PlaySound("NotFound")
                        'allow adding an orphan item
                        Dim intAnswer As Int32 = MsgBox("Item not on file, Add anyway?", vbYesNo, "CALRODOR Express- Add to Order?")
                        If intAnswer = vbYes Then
                            ObjSettings.strDBCnnLog &= "...Item not on file, Add anyway? Yes." & vbNewLine
                        Else
                            Throw New Exception("Item not found.")
                        End If
                    End If
                    'if the upc was entered, then after doing an upc lookup, many times
                    'the result returns an item with of '000000'
                    If Me.mobjItem2.StrItemNum = "000000" Then
                        ' When a UPC lookup yields item "000000", the entered text is kept as the
                        ' item number for the line.
                        Me.mobjItem2.StrItemNum = pstr
                    Else
                        TxtEnteredData.Text = Me.mobjItem2.StrItemNum
                    End If
                    ' Whichever branch ran above, the entry box ends up showing the resolved item
                    ' number.
                    TxtEnteredData.Text = Me.mobjItem2.StrItemNum
                    LblItemDescription.Text = Me.mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & Me.mobjItem2.StrRtlPak.Trim

                    LblQOH.Text = "QOH: " & Me.mobjItem2.StrSSUQOH.Trim
                    LblQty.Text = " "

                    'IF we've previously ordered this item this month, display the date
                    Try
                        LblLastOrdered.Text = Me.mobjItem2.GetLastOrder(Me.TxtCustNo.Text, TxtEnteredData.Text)
                    Catch ex As Exception

                    End Try

                    ' The order checks run on this path as well, before the units are loaded.
                    If CanItemBeOrdered(strMessage) = False Then
                        Throw New Exception(strMessage)
                    End If
                    LoadUnitCBOForOrder(Me.mobjItem2)
                    Return True
                Else
                    ' An empty description means nothing was found. The labels are cleared, and
                    ' False makes ValidateItemForOrder run a search.
                    ObjSettings.strDBCnnLog &= "...Item: " & Me.mobjItem2.StrItem.Trim & "." & vbNewLine
                    LblItemDescription.Text = Me.mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & Me.mobjItem2.StrRtlPak.Trim

                    LblQOH.Text = "QOH: " & Me.mobjItem2.StrSSUQOH.Trim
                    LblQty.Text = " "
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, shown, and the entry box is emptied. The False result is then
            ' used by the caller.
            mstrError = ex.Message
            ObjSettings.strDBCnnLog &= "***: " & mstrError & "." & vbNewLine
            Me.StrMessage(mstrError, 0)
            TxtEnteredData.Text = ""
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the book-exclude, authorization and inactive-status rules to mobjItem2. The reason
    ''' is returned through pstrMessage, and it is empty on success.
    ''' </summary>
    Private Function CanItemBeOrdered(ByRef pstrMessage As String) As Boolean
        Try
            'CALRODOR users are asked to confirm, all others can't order these items
            If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteSalesman Then
                ' Book exclude and retail book exclude are alternatives, so at most one of those
                ' prompts appears. Authorization is checked separately and can add a second
                ' prompt.
                If Me.mobjItem2.StrBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Are you sure you want to order this BOOK EXCLUDE item?"
                    Dim intAnswer As Int32 = MsgBox(pstrMessage, vbYesNo, "Book Exclude Item")
                    If intAnswer = vbNo Then
                        Throw New Exception("Book exclude item has not been added.")
                    End If
                ElseIf Me.mobjItem2.StrRtlBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Are you sure you want to order this RETAIL BOOK EXCLUDE item?"
                    Dim intAnswer As Int32 = MsgBox(pstrMessage, vbYesNo, "Retail Book Exclude Item")
                    If intAnswer = vbNo Then
                        Throw New Exception("Retail book exclude item has not been added.")
                    End If
                End If
                If Me.mobjItem2.StrAuthReq = "Y" Then
                    PlayBeep()
                    pstrMessage = "Are you sure you want to order this AUTHORIZED item?"
                    Dim intAnswer As Int32 = MsgBox(pstrMessage, vbYesNo, "Authorization Required")
                    If intAnswer = vbNo Then
                        Throw New Exception("Authorized item has not been added.")
                    End If
                End If
            Else
                If Me.mobjItem2.StrBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Book exclude item can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Book Exclude Item")
                    Throw New Exception(pstrMessage)
                ElseIf Me.mobjItem2.StrRtlBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Retail book exclude item can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Retail Book Exclude Item")
                    Throw New Exception(pstrMessage)
                End If
                If Me.mobjItem2.StrAuthReq = "Y" Then
                    PlayBeep()
                    pstrMessage = "This is an authorized item and can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Retail Book Exclude Item")
                    Throw New Exception(pstrMessage)
                End If
            End If
            'check for a substitute, was prompting for discontinued items
            If Me.mobjItem2.StrStatus = "D" Or Me.mobjItem2.StrStatus = "I" Then
                If Val(Me.mobjItem2.StrSubItem.Trim) > 0 Then
                    PlayBeep()
                    pstrMessage = "This item is inactive, would you like to order it's substitute?"

                    Dim intAnswer As Int32 = MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Substitute Item")
                    If intAnswer = vbNo Then
                        Throw New Exception("Substitute item has not been added.")
                    End If
                    Me.mobjItem2.LoadItem(Me.mobjItem2.StrSubItem.Trim)
                Else
                    ' An inactive item with no substitute is always refused, whatever the mode.
                    PlayBeep()
                    pstrMessage = "This is an inactive item and can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Inactive Item")
                    Throw New Exception(pstrMessage)
                End If
            End If
            pstrMessage = ""
            Return True
        Catch ex As Exception
            pstrMessage = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the unit combo for ordering. "0-SSU" always comes first, and units 1 to 4 are added
    ''' when their flag is "Y" or "1" and they are not the standard sell unit.
    ''' </summary>
    Public Function LoadUnitCBOForOrder(ByVal pobjItem As ClsSQLItem) As Boolean
        Try
            CboItemUnit.Items.Clear()
            CboItemUnit.Items.Add("0-SSU")
            'the cbo should contain only the units the item is set to sell
            '0=ssu, 1=um1, 2=um2, 3=um3, etc up to um4
            If (pobjItem.StrU1SS = "Y" Or pobjItem.StrU1SS = "1") AndAlso pobjItem.StrStdSell.Trim <> "1" Then
                ' With U1SS "Y", U2SS "1" and StdSell "2", the list is "0-SSU" followed by "1-"
                ' plus UM1.
                CboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
            End If
            If (pobjItem.StrU2SS = "Y" Or pobjItem.StrU2SS = "1") AndAlso pobjItem.StrStdSell.Trim <> "2" Then
                CboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
            End If
            If (pobjItem.StrU3SS = "Y" Or pobjItem.StrU3SS = "1") AndAlso pobjItem.StrStdSell.Trim <> "3" Then
                CboItemUnit.Items.Add("3-" & pobjItem.StrUM3)
            End If
            If (pobjItem.StrU4SS = "Y" Or pobjItem.StrU4SS = "1") AndAlso pobjItem.StrStdSell.Trim <> "4" Then
                CboItemUnit.Items.Add("4-" & pobjItem.StrUM4)
            End If
            'This limits the ordering and pricing to the ssu only
            CboItemUnit.SelectedIndex = 0
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' As on the order path, a found item goes in with Qty 1 for a quantity typed next to set.
    ''' Unlike it, no search runs when the lookup fails.
    ''' </summary>
    Public Sub ValidateItemForCredit(ByVal pstr As String)
        ' The lookup reads TxtEnteredData directly. pstr is used only to refocus the box
        ' afterwards.
        Try
            If Me.GetItemDetailsForCredit Then
                AddItemLineNew(Me.mobjItem2.StrItemNum.Trim, 1)
                FocusOnEnteredDataBox(pstr)
            End If

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the entry box text for a credit. Unlike the order path, no book-exclude,
    ''' authorization or status checks run here.
    ''' </summary>
    Private Function GetItemDetailsForCredit() As Boolean
        Dim blnDone As Boolean = False
        Try
            If Me.mobjItem2 IsNot Nothing Then
                Me.mobjItem2.Cleanup()
                Me.mobjItem2 = Nothing
            End If
            Me.mobjItem2 = New ClsSQLItem
            ' The length test uses the trimmed text, but LoadItem receives the box text untrimmed.
            If Me.TxtEnteredData.Text.Trim.Length = 6 Then
                'if pstr is a 6 digit number, then we try it as a item number first
                If Me.mobjItem2.LoadItem(Me.TxtEnteredData.Text) Then
                    LblItemDescription.Text = Me.mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & Me.mobjItem2.StrRtlPak.Trim
                    ' A non-guaranteed-return item only produces a warning and is still accepted.
                    If Me.mobjItem2.StrGuReturn = "N" Then

                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    LoadUnitCBOForCredit(Me.mobjItem2)
                    ' A successful direct load skips the broader lookup and returns True at the
                    ' end.
                    blnDone = True
                End If
            End If
            If blnDone = False Then
                Me.mobjItem2.FindViaCALRODORLogic(Me.TxtEnteredData.Text, "None")

                If Me.mobjItem2.StrItem.Trim.Length > 0 Then
                    If (Me.mobjItem2.StrItem = "Not in File" Or Me.mobjItem2.StrItem = "Item Not in File") Then
                        PlaySound("NotFound")
                        ' As on the order path, confirming keeps an item that is not on file.
                        Dim intAnswer As Int32 = MsgBox("Item not on file, Add anyway?", vbYesNo, "CALRODOR Express- Add to Order?")
                        If intAnswer = vbYes Then

                        Else
                            Throw New Exception("Item not found.")
                        End If
                    End If
                    'if the upc was entered, then after doing an upc lookup, many times
                    'the result returns an item with of '000000'
                    If Me.mobjItem2.StrItemNum = "000000" Then
                        ' Item "000000" keeps the typed text as its number, just as on the order
                        ' path.
                        Me.mobjItem2.StrItemNum = TxtEnteredData.Text
                    Else
                        TxtEnteredData.Text = Me.mobjItem2.StrItemNum
                    End If
                    TxtEnteredData.Text = Me.mobjItem2.StrItemNum
                    LblItemDescription.Text = Me.mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & Me.mobjItem2.StrRtlPak.Trim
                    'GU's reversed as part of version 1.6.17.0
                    If ObjSettings.ObjSelOrder.IntType = 1 And Me.mobjItem2.StrGuReturn = "N" Then

                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    LoadUnitCBOForCredit(Me.mobjItem2)
                    Return True
                Else
                    ' Nothing was found, so the labels are updated and False is returned. No
                    ' search follows on the credit path.
                    LblItemDescription.Text = Me.mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & Me.mobjItem2.StrRtlPak.Trim
                    Return False
                End If
            End If
            Return blnDone
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 0)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the credit unit combo with SSU plus every unit below the standard sell unit. StdSell
    ''' "3" gives "0-SSU", "1-"&amp;UM1 and "2-"&amp;UM2, while "1", empty or other values leave
    ''' only SSU.
    ''' </summary>
    Public Function LoadUnitCBOForCredit(ByVal pobjItem As ClsSQLItem) As Boolean
        Try
            CboItemUnit.Items.Clear()
            CboItemUnit.Items.Add("0-SSU")
            'the cbo should contain only the units the item is set to sell
            '0=ssu, 1=um1, 2=um2, 3=um3, etc up to um4
            Select Case pobjItem.StrStdSell.Trim
                Case "1"
                    'do nothing for the std sell unit
                Case "2"
                    CboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                Case "3"
                    CboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                    CboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                Case "4"
                    CboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                    CboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                    CboItemUnit.Items.Add("3-" & pobjItem.StrUM3)
            End Select
            CboItemUnit.SelectedIndex = 0
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' When GetItemDetailsForOther returns True, the item is added with quantity 1 and the entry
    ''' box is refocused. A False result adds nothing.
    ''' </summary>
    Public Sub ValidateItemForOther(ByVal pstr As String)
        Try
            If GetItemDetailsForOther() Then
                AddItemLineNew(mobjItem2.StrItemNum.Trim, 1)
                FocusOnEnteredDataBox(pstr)
            End If

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

End Class
