' Turns what is typed in TxtEnteredData into order lines on ObjSettings.ObjSelOrder.ObjLines, then
' reloads and lays out the DgLines grid. GetItemDetailsForOther loads the item into the shared
' mobjItem2 and fills CboItemUnit. Pressing Enter in the combo adds that item through
' AddItemLineNew, and a quantity typed afterwards goes through ValidateQty to AddItemLineViaQty,
' which targets mstrLastItemNum. Every add writes into mobjItem2, so an item must be loaded first,
' and every add ends in RefreshGridNew and UpdatePrices. Refreshing replaces the lines object with
' a new one and resets the entry state (mintQty, TxtEnteredData, labels), which the next entry
' relies on.
Partial Public Class FrmZALVERIAOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when an item was found, is active and its units were loaded. Any
    ''' exception, including the inactive-item ones thrown on purpose, ends in the Catch, which
    ''' stores the message in mstrError, shows it and returns False.
    ''' </summary>
    Private Function GetItemDetailsForOther() As Boolean
        GetItemDetailsForOther = False
        Try
            If Not mobjItem2 Is Nothing Then
                ' The previous item is cleaned up before a new one replaces it, so each lookup
                ' starts from an empty ClsSQLItem.
                mobjItem2.Cleanup()
                mobjItem2 = Nothing
            End If
            mobjItem2 = New ClsSQLItem

            ' Direct load is only tried for entries of 8 characters or fewer. Longer entries, or
            ' failed loads, go to FindViaCALRODORLogic below.
            If TxtEnteredData.Text.Trim.Length <= 8 AndAlso mobjItem2.LoadItem(TxtEnteredData.Text) = True Then

                LblItemDescription.Text = mobjItem2.StrItem.Trim
                LblRtlPakDesc.Text = "Retail: " & mobjItem2.StrRtlPak.Trim
                Try
                    ' A failure to read the last order is swallowed so a missing history never
                    ' blocks the lookup; the label then keeps its earlier text.
                    LblLastOrdered.Text = mobjItem2.GetLastOrder(TxtCustNo.Text, TxtEnteredData.Text)
                Catch ex As Exception
                End Try
                ' Status "D" or "I" is refused. A substitute is named only when Val of StrSubItem
                ' is above zero: a blank or "0" gives 0 and the plain message, while "12345" puts
                ' that number into the message.
                If mobjItem2.StrStatus = "D" Or mobjItem2.StrStatus = "I" Then
                    If Val(mobjItem2.StrSubItem.Trim) > 0 Then
                        Throw New Exception("This item is inactive, substitute item: " & mobjItem2.StrSubItem & ".")
                    Else
                        Throw New Exception("This item is inactive and cannot added.")
                    End If
                End If
                LoadUnitCBOForOther(mobjItem2)
                GetItemDetailsForOther = True
            End If
            ' Reached for entries longer than 8 characters or when LoadItem failed; an inactive
            ' item from the first branch never gets here because its exception jumps straight to
            ' the Catch.
            If GetItemDetailsForOther = False Then
                mobjItem2.FindViaCALRODORLogic(TxtEnteredData.Text, "None")
                ' A non-empty description means the lookup returned something, which can also be
                ' one of the two not-in-file placeholders tested next.
                If mobjItem2.StrItem.Trim.Length > 0 Then
                    If (mobjItem2.StrItem = "Not in File" Or mobjItem2.StrItem = "Item Not in File") Then
                        PlaySound("NotFound")
                        ' Yes carries on with the placeholder item so it can still be added; No
                        ' throws and the function returns False.
                        If MsgBox("Item not on file, Add anyway?", MsgBoxStyle.YesNo, "CALRODOR Express- Add to Order?") <> MsgBoxResult.Yes Then
                            Throw New Exception("Item not found.")
                        End If
                    End If

                    ' When the lookup gives "000000" as the item number, the typed text becomes
                    ' the item number; otherwise the typed text is replaced by the found number.
                    If mobjItem2.StrItemNum = "000000" Then
                        mobjItem2.StrItemNum = TxtEnteredData.Text
                    Else
                        TxtEnteredData.Text = mobjItem2.StrItemNum
                    End If
                    TxtEnteredData.Text = mobjItem2.StrItemNum
                    LblItemDescription.Text = mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & mobjItem2.StrRtlPak.Trim
                    If mobjItem2.StrStatus = "D" Or mobjItem2.StrStatus = "I" Then
                        If Val(mobjItem2.StrSubItem.Trim) > 0 Then
                            Throw New Exception("This item is inactive, substitute item: " & mobjItem2.StrSubItem & ".")
                        Else
                            Throw New Exception("This item is inactive and cannot added.")
                        End If
                    End If
                    LoadUnitCBOForOther(mobjItem2)
                    GetItemDetailsForOther = True
                Else
                    ' An empty description shows whatever blank text the lookup left and returns
                    ' False without any message.
                    LblItemDescription.Text = mobjItem2.StrItem.Trim
                    LblRtlPakDesc.Text = "Retail: " & mobjItem2.StrRtlPak.Trim
                    GetItemDetailsForOther = False
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 0)
            GetItemDetailsForOther = False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the unit list with "0-SSU" first. Units 1 to 4 are added when their flag is "Y" or
    ''' "1" and the unit is not StrStdSell. Example: StrU2SS "Y" with StrStdSell "2" skips unit 2,
    ''' while StrU3SS "1" adds "3-" plus StrUM3. AddItemLineNew reads the leading digit back with
    ''' Val.
    ''' </summary>
    Public Function LoadUnitCBOForOther(ByVal pobjItem As ClsSQLItem) As Boolean
        Try
            CboItemUnit.Items.Clear()
            CboItemUnit.Items.Add("0-SSU")
            If pobjItem.StrU1SS = "Y" Or pobjItem.StrU1SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "1" Then
                    CboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                End If
            End If
            If pobjItem.StrU2SS = "Y" Or pobjItem.StrU2SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "2" Then
                    CboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                End If
            End If
            If pobjItem.StrU3SS = "Y" Or pobjItem.StrU3SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "3" Then
                    CboItemUnit.Items.Add("3-" & pobjItem.StrUM3)
                End If
            End If
            If pobjItem.StrU4SS = "Y" Or pobjItem.StrU4SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "4" Then
                    CboItemUnit.Items.Add("4-" & pobjItem.StrUM4)
                End If
            End If
            ' Index 0 is always "0-SSU", so a fresh item defaults to unit 0 until the user picks
            ' another.
            CboItemUnit.SelectedIndex = 0
            LoadUnitCBOForOther = True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            LoadUnitCBOForOther = False
        End Try
    End Function
    ''' <summary>
    ''' Needs a non-blank mstrItemUPC and a quantity above zero; otherwise it beeps and shows the
    ''' message. The focus call runs on both paths, with the quantity text passed along.
    ''' </summary>
    Public Function ValidateQty(ByVal pintQty As Integer) As Boolean
        Try
            If mstrItemUPC.Trim.Length <= 0 Then
                PlayBeep()

                Throw New Exception("Enter an item/UPC number before entering a quantity.")
            End If

            If pintQty <= 0 Then
                PlayBeep()
                Throw New Exception("Enter a valid quantity.")
            End If
            ' Always asks for unit 0. AddItemLineViaQty works from mstrLastItemNum, not from the
            ' UPC given here.
            AddItemLineViaQty(mstrItemUPC, 0, pintQty)
            FocusOnEnteredDataBox(pintQty.ToString)
            Return True
        Catch ex As Exception
            StrMessageBox(ex.Message, 0)
            FocusOnEnteredDataBox(pintQty.ToString)
            Return False
        End Try
    End Function
    Private Sub CboItemUnit_KeyDown(sender As Object, e As KeyEventArgs) Handles CboItemUnit.KeyDown
        Try
            ' The text is captured before the add, because AddItemLineNew clears TxtEnteredData.
            Dim strInit As String = TxtEnteredData.Text
            Select Case e.KeyCode
                Case Keys.Enter
                    AddItemLineNew(mstrItemUPC, mintQty)
                    TxtEnteredData.Focus()
                    TxtEnteredData.Select(0, strInit.Length)
                Case Else
                    mstrError = e.KeyCode
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Marking the Enter character handled keeps the combo from processing the key that KeyDown has
    ''' already used to add the line.
    ''' </summary>
    Private Sub CboItemUnit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CboItemUnit.KeyPress
        Try
            If e.KeyChar = Chr(13) Then
                e.Handled = True
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Each display or sort option reloads the lines and reprices the order, so the grid always
    ''' matches the current choices.
    ''' </summary>
    Private Sub ChkShowAllCol_CheckedChanged(sender As Object, e As EventArgs) Handles ChkShowAllCol.CheckedChanged
        RefreshGridNew()
        UpdatePrices()
    End Sub

    Private Sub CboSortLinesBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSortLinesBy.SelectedIndexChanged
        RefreshGridNew()
        UpdatePrices()
    End Sub

    Private Sub ChkSortDesc_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSortDesc.CheckedChanged
        RefreshGridNew()
        UpdatePrices()
    End Sub
   
    ''' <summary>
    ''' Adds the loaded mobjItem2 under the unit picked in CboItemUnit. A quantity of 0 becomes 1.
    ''' FindItemQty runs first, and in either outcome AddItem is then called with the same
    ''' arguments.
    ''' </summary>
    Public Sub AddItemLineNew(ByVal pstrItemUPC As String, ByVal pintQty As Integer)
        Dim intQty As Integer
        Dim strItemUPC As String
        Dim strUnit As String
        Try
            intQty = pintQty
            strItemUPC = pstrItemUPC
            If intQty = 0 Then intQty = 1
            ' Val reads the leading number of the combo text and the result is stored as a string:
            ' "2-CS" gives "2", "0-SSU" gives "0", and empty text gives "0".
            strUnit = Val(CboItemUnit.Text)
            ' Only a 6-character entry is remembered as the last item number that later quantity
            ' entries apply to.
            If pstrItemUPC.Trim.Length = 6 Then
                mstrLastItemNum = pstrItemUPC
            End If

            mobjItem2.StrItemNum = strItemUPC
            If ObjSettings.ObjSelOrder.ObjLines.FindItemQty(strItemUPC, strUnit) = False Then
                If ObjSettings.ObjSelOrder.ObjLines.AddItem(mobjItem2, intQty, strUnit) = False Then
                    PlayBeep()
                    If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                        MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                    End If
                Else
                    ' The sound is named after the line's quantity once the add is done. Str puts
                    ' a leading space before positive numbers, so 5 becomes " 5".
                    PlaySound(Str(ObjSettings.ObjSelOrder.ObjLines.IntCurrentQty))
                End If
            Else
                If ObjSettings.ObjSelOrder.ObjLines.AddItem(mobjItem2, intQty, strUnit) = False Then
                    PlayBeep()
                    If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                        MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                    End If
                Else
                    PlaySound(Str(ObjSettings.ObjSelOrder.ObjLines.IntCurrentQty))
                End If
            End If
            ' After the add, the grid is reloaded and the entry state is reset: the box is cleared
            ' and mintQty goes back to 1.
            RefreshGridNew()
            UpdatePrices()
            TxtEnteredData.Text = ""
            mintQty = 1

            LblQty.Text = " "
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the unit list back to "0-SSU" alone, with nothing selected, and blanks the item labels;
    ''' errors here are ignored.
    ''' </summary>
    Private Sub ResetItemDetails()
        Try
            CboItemUnit.Items.Clear()
            CboItemUnit.Items.Add("0-SSU")

            LblItemDescription.Text = ""
            LblRtlPakDesc.Text = " "
            LblQOH.Text = ""
            LblQty.Text = ""
            LblLastOrdered.Text = ""
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Does the same as AddItemLineNew but takes the unit as a number and leaves mstrLastItemNum
    ''' unchanged.
    ''' </summary>
    Public Sub AddItemLineNewWithUnit(ByVal pstrItemUPC As String, ByVal pintQty As Integer, ByVal pintUnit As Integer)
        Dim intQty As Integer
        Dim strItemUPC As String
        Dim strUnit As String
        Try
            intQty = pintQty
            strItemUPC = pstrItemUPC
            If intQty = 0 Then intQty = 1
            ' The integer unit is converted to its string form, so unit 3 becomes "3".
            strUnit = pintUnit


            mobjItem2.StrItemNum = strItemUPC
            If ObjSettings.ObjSelOrder.ObjLines.FindItemQty(strItemUPC, strUnit) = False Then
                If ObjSettings.ObjSelOrder.ObjLines.AddItem(mobjItem2, intQty, strUnit) = False Then
                    PlayBeep()
                    If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                        MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                    End If
                Else
                    PlaySound(Str(ObjSettings.ObjSelOrder.ObjLines.IntCurrentQty))
                End If
            Else
                If ObjSettings.ObjSelOrder.ObjLines.AddItem(mobjItem2, intQty, strUnit) = False Then
                    PlayBeep()
                    If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                        MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                    End If
                Else
                    PlaySound(Str(ObjSettings.ObjSelOrder.ObjLines.IntCurrentQty))
                End If
            End If
            RefreshGridNew()
            UpdatePrices()
            TxtEnteredData.Text = ""
            mintQty = 1

            LblQty.Text = " "
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Applies a quantity typed after an item to the last item number, whatever pstrItemUPC holds.
    ''' An existing line for the unit either has its quantity replaced or is added to, and the
    ''' no-line case is handled below.
    ''' </summary>
    Public Sub AddItemLineViaQty(ByVal pstrItemUPC As String, pintUnit As Integer, ByVal pintQty As Integer)
        Dim intCurQty As Integer
        Dim intQty As Integer
        Dim strItemUPC As String
        Dim strUnit As String
        Try
            intCurQty = 0
            intQty = pintQty
            strItemUPC = mstrLastItemNum
            If intQty = 0 Then intQty = 1
            strUnit = pintUnit

            mobjItem2.StrItemNum = mstrLastItemNum
            If ObjSettings.ObjSelOrder.ObjLines.FindItemQty(strItemUPC, strUnit) = False Then
                ' With no line for this unit, the item must already sit on the order at unit 0.
                ' That line is moved to the requested unit with the new quantity. Otherwise the
                ' entry is rejected, and its quantity is not kept for a later add.
                If ObjSettings.ObjSelOrder.ObjLines.FindItemQty(strItemUPC, 0) = False Then
                    PlayBeep()
                    mintQty = 1
                    ' The message goes to StrMessage through the Catch, which also skips the grid
                    ' refresh and the clearing of the box.
                    Throw New Exception("Enter the item before entering a quantity.")
                Else
                    If ObjSettings.ObjSelOrder.ObjLines.UpdateUnitQty(strItemUPC, 0, strUnit, intQty) = False Then
                        PlayBeep()
                        If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                            MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                        End If
                    Else
                        PlaySound(Str(intQty))
                    End If
                    ' Item details are cleared after the unit move whether or not UpdateUnitQty
                    ' succeeded.
                    ResetItemDetails()

                End If
            Else
                ' FindItemQty has just found the line, and its quantity is read from
                ' IntCurrentQty.
                intCurQty = ObjSettings.ObjSelOrder.ObjLines.IntCurrentQty
                ' A line still at 1 is treated as unset: entering 6 replaces it with 6 and plays "
                ' 6", and entering 1 changes nothing. A line at 3 with 2 entered goes through
                ' AddItem instead, and the sound plays the sum, " 5".
                If intCurQty = 1 Then
                    If intQty <> 1 Then
                        If ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(strItemUPC, intQty, strUnit) = False Then
                            PlayBeep()
                            If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                                MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                            End If
                        Else
                            PlaySound(Str(intQty))
                        End If
                    End If
                Else
                    If ObjSettings.ObjSelOrder.ObjLines.AddItem(mobjItem2, intQty, strUnit) = False Then
                        PlayBeep()
                        If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                            MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                        End If
                    Else
                        intCurQty = intCurQty + intQty
                        PlaySound(Str(intCurQty))
                    End If
                End If

            End If
            RefreshGridNew()
            UpdatePrices()
            TxtEnteredData.Text = ""
            mintQty = 1

            LblQty.Text = " "
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Discards the lines object and loads a new one with the chosen sort, binds it to DgLines and
    ''' sets up the columns. It then resets the entry controls, reloads totals and restores the
    ''' selected row.
    ''' </summary>
    Public Sub RefreshGridNew()
        Dim i As Integer
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines Is Nothing Then
                ObjSettings.ObjSelOrder.ObjLines.Cleanup()
                ObjSettings.ObjSelOrder.ObjLines = New ClsSQLOrderLines
            End If

            ' The sort list is filled once, on the first refresh that finds the combo empty.
            If CboSortLinesBy.Items.Count = 0 Then
                ObjSettings.ObjSelOrder.ObjLines.LoadSortBy(CboSortLinesBy)
            End If
            ' The sort text is passed to LoadLines as it stands, with " DESC " added when
            ' ChkSortDesc is checked; an empty choice passes "".
            If CboSortLinesBy.Text.Trim.Length > 0 Then
                If ChkSortDesc.Checked = True Then
                    ObjSettings.ObjSelOrder.ObjLines.LoadLines(CboSortLinesBy.Text.Trim & " DESC ")
                Else
                    ObjSettings.ObjSelOrder.ObjLines.LoadLines(CboSortLinesBy.Text.Trim)
                End If
            Else
                ObjSettings.ObjSelOrder.ObjLines.LoadLines("")


            End If
            DgLines.DataSource = ObjSettings.ObjSelOrder.ObjLines.Dt
            If Not DgLines.RowCount = 0 Then
                Me.DgLines.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                Me.DgLines.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
                ' The earlier selection is kept only when that row index still exists after the
                ' reload.
                If mintSelItemRow >= 0 And mintSelItemRow < DgLines.Rows.Count Then
                    DgLines.Rows(mintSelItemRow).Selected = True
                End If
                ' Compact view: key and detail columns are hidden, and the item, quantity, unit
                ' name, description and extended amount stay visible.
                If ChkShowAllCol.Checked = False Then
                    'Setup Grid properties first
                    ' A hidden column is narrowed to its MinimumWidth, the least it takes (a smaller
                    ' width is raised to it on Windows and refused elsewhere).
                    DgLines.Columns("OrderID").Width = DgLines.Columns("OrderID").MinimumWidth
                    DgLines.Columns("OrderID").Visible = False
                    DgLines.Columns("LineNum").Width = DgLines.Columns("LineNum").MinimumWidth
                    DgLines.Columns("LineNum").Visible = False
                    ' Whse ends up hidden in both branches; only the multi-warehouse case narrows
                    ' it first.
                    If ObjSettings.BlnMultipleWarehouse Then
                        DgLines.Columns("Whse").Width = DgLines.Columns("Whse").MinimumWidth
                        DgLines.Columns("Whse").Visible = False
                    Else
                        DgLines.Columns("Whse").Visible = False
                    End If

                    DgLines.Columns("Item").Width = 60
                    DgLines.Columns("Unit").Width = DgLines.Columns("Unit").MinimumWidth
                    DgLines.Columns("Unit").Visible = False
                    DgLines.Columns("Qty").Width = 40
                    DgLines.Columns("UM").Width = 40
                    DgLines.Columns("UM").Visible = True

                    DgLines.Columns("ItemDesc").Width = 250
                    DgLines.Columns("RtlPak").Width = 40
                    DgLines.Columns("RtlPak").Visible = False
                    ' Columns looked up by a name that is missing come back as Nothing, so Price,
                    ' Override and Retail are each wrapped in their own Try to keep a missing
                    ' column from stopping the rest of the setup.
                    Try
                        DgLines.Columns("Price").Width = 40
                        DgLines.Columns("Price").Visible = False
                        DgLines.Columns("Price").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        DgLines.Columns("Price").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try

                    Try
                        DgLines.Columns("Override").Width = 40
                        DgLines.Columns("Override").Visible = False
                        DgLines.Columns("Override").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        DgLines.Columns("Override").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try
                    Try
                        DgLines.Columns("Retail").Width = 40
                        DgLines.Columns("Retail").Visible = False
                        DgLines.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        DgLines.Columns("Retail").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try

                    DgLines.Columns("Extended").Width = 40
                    DgLines.Columns("Extended").Visible = True
                    DgLines.Columns("Extended").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DgLines.Columns("Extended").DefaultCellStyle.Format = "c"
                    Try
                        ' CR is shown only when BlnAllowCR is set and the order type is 1;
                        ' otherwise it is hidden.
                        If ObjSettings.BlnAllowCR = True Then
                            If ObjSettings.ObjSelOrder.IntType = 1 Then
                                DgLines.Columns("CR").Visible = True
                                DgLines.Columns("CR").Width = 40
                            Else
                                DgLines.Columns("CR").Visible = False
                                DgLines.Columns("CR").Width = 0
                            End If
                        Else
                            DgLines.Columns("CR").Visible = False
                        End If
                    Catch ex As Exception
                    End Try

                    ' For type 2, Price is made visible while Qty and Extended are hidden.
                    If ObjSettings.ObjSelOrder.IntType = "2" Then 'Check if it's a credit request, if so take out price and qty and extended
                        DgLines.Columns("Qty").Visible = False
                        DgLines.Columns("Extended").Visible = False
                        DgLines.Columns("Price").Visible = True
                    End If

                Else
                    'this is when you are showing all the rows so you can see additional info with stock id
                    'Let's setup the Grid for this.
                    DgLines.Columns("LineNum").Width = 40
                    ' Full view shows line number, retail pack, unit, price and override. OrderID
                    ' and Retail are not touched here, so once hidden by the compact view they
                    ' stay hidden.
                    DgLines.Columns("LineNum").Visible = True
                    If ObjSettings.BlnMultipleWarehouse Then
                        DgLines.Columns("Whse").Width = 50
                        DgLines.Columns("Whse").Visible = True
                    Else
                        DgLines.Columns("Whse").Visible = False
                    End If

                    DgLines.Columns("Item").Width = 60

                    DgLines.Columns("ItemDesc").Width = 250
                    DgLines.Columns("RtlPak").Width = 40
                    DgLines.Columns("RtlPak").Visible = True
                    DgLines.Columns("Unit").Width = 40
                    DgLines.Columns("Unit").Visible = True
                    DgLines.Columns("Qty").Width = 40
                    DgLines.Columns("UM").Width = 40

                    Try
                        DgLines.Columns("Price").Width = 40
                        DgLines.Columns("Price").Visible = True
                        DgLines.Columns("Price").Visible = True
                        DgLines.Columns("Price").Visible = True
                        DgLines.Columns("Price").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try

                    Try
                        DgLines.Columns("Override").Width = 40
                        DgLines.Columns("Override").Visible = True
                        DgLines.Columns("Override").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        DgLines.Columns("Override").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try

                    DgLines.Columns("Extended").Width = 40
                    DgLines.Columns("Extended").Visible = True
                    DgLines.Columns("Extended").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DgLines.Columns("Extended").DefaultCellStyle.Format = "c"
                    Try
                        If ObjSettings.BlnAllowCR = True Then
                            If ObjSettings.ObjSelOrder.IntType = "1" Then
                                DgLines.Columns("CR").Visible = True
                                DgLines.Columns("CR").Width = 40
                            Else
                                DgLines.Columns("CR").Visible = False
                                DgLines.Columns("CR").Width = 0
                            End If
                        Else
                            DgLines.Columns("CR").Visible = False
                        End If
                    Catch ex As Exception
                    End Try

                End If

            End If
            ' Header-click sorting is turned off, so row order comes only from the sort passed to
            ' LoadLines.
            For i = 0 To DgLines.ColumnCount - 1
                DgLines.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Every refresh resets the entry box, mintQty and the labels, then reloads the totals
            ' tab.
            TxtEnteredData.Text = ""
            mintQty = 1
            LblRtlPakDesc.Text = ""
            LblQty.Text = " "
            TxtEnteredData.Focus()
            LoadTotalTab()


            ' The stored row is clamped into range before use: with 5 rows, a stored 7 becomes 4
            ' and -1 becomes 0. The current cell is then placed in that row's Item column.
            If DgLines.Rows.Count > 0 Then
                If mintSelItemRow < 0 Then
                    mintSelItemRow = 0
                ElseIf mintSelItemRow >= DgLines.Rows.Count Then
                    mintSelItemRow = DgLines.Rows.Count - 1
                End If
                DgLines.CurrentCell = DgLines.Rows(mintSelItemRow).Cells("Item")
                ' Every branch disables CboOrderType, so the order type cannot be changed once the
                ' grid has a row.
                If ObjSettings.ObjSelOrder.IntType = 1 Then
                    CboOrderType.Enabled = False
                ElseIf ObjSettings.ObjSelOrder.IntType = EnumOrderType.DE Then
                    CboOrderType.Enabled = False
                Else
                    CboOrderType.Enabled = False

                End If

            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' An empty handler stops the grid from showing its default error dialog for bad cell values.
    ''' </summary>
    Private Sub DgLines_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DgLines.DataError
        'We need to handle this but we don't really need to anything to catch it. The user can take action from here.
    End Sub
End Class
