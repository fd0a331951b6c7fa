' Looks up an item number typed on the order screen, offers its selling units, adds it as a line
' to the selected order and redraws the order's lines grid with a running total. It also filters
' keystrokes, opens the item search dialog and clears a handheld scanner. GetItemDetailsForOther
' leaves the found item in mobjItem2 and fills cboItemUnit. AddItemLineNew, reached from Enter in
' the quantity or unit box, reads that same mobjItem2, so a lookup has to run first. Each add or
' sort change calls RefreshGridNew, which replaces ObjSettings.ObjSelOrder.ObjLines with a freshly
' loaded object, and then UpdatePrices, which totals the cells that refresh just bound. Failures
' are kept in mstrError and shown through StrMessage rather than raised to the caller.
Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries a direct item load first and, if that finds nothing, a second lookup on the same
    ''' object. Returns True only when an active item was found (or the user chose to add an unknown
    ''' one) and the unit list was filled. An inactive status ("D" or "I") raises an exception that
    ''' the Catch turns into a status message and False; because it jumps straight to the Catch, the
    ''' second lookup is not tried.
    ''' </summary>
    Private Function GetItemDetailsForOther() As Boolean
        GetItemDetailsForOther = False
        Try
            ' Each call starts from a new item object and releases the previous one through
            ' Cleanup, so no fields of an earlier item carry over.
            If Not mobjItem2 Is Nothing Then
                mobjItem2.Cleanup()
                mobjItem2 = Nothing
            End If
            mobjItem2 = New ClsSQLItem
            ' The direct load is only attempted for numbers of at most 8 characters after
            ' trimming; longer entries, for example 12 digits, go straight to the second lookup
            ' below.
            If txtItemNo.Text.Trim.Length <= 8 AndAlso mobjItem2.LoadItem(txtItemNo.Text) Then
                lblItemDescription.Text = mobjItem2.StrItem.Trim
                lblRtlPakDesc.Text = "Retail: " & mobjItem2.StrRtlPak.Trim
                ' The message names the substitute only when its number reads as greater than zero
                ' through Val, so a blank or "000000" substitute gives the plain inactive message.
                If mobjItem2.StrStatus = "D" Or mobjItem2.StrStatus = "I" Then
                    If Val(mobjItem2.StrSubItem.Trim) > 0 Then
                        Throw New Exception("This item is inactive, substitute item: " & mobjItem2.StrSubItem & ".")
                    Else
                        Throw New Exception("This item is inactive and cannot added.")
                    End If
                End If
                ' The unit list is filled only after the status check, so an inactive item leaves
                ' the previous unit list in place.
                LoadUnitCBOForOther(mobjItem2)
                GetItemDetailsForOther = True
            End If

            ' Reached when the direct load was skipped or found nothing; an exception raised above
            ' never gets here.
            If GetItemDetailsForOther = False Then
                ' The second lookup fills mobjItem2 in place; an empty description afterwards
                ' means nothing was found.
                mobjItem2.FindViaCALRODORLogic(txtItemNo.Text, "None")
                If mobjItem2.StrItem.Trim.Length > 0 Then
                    ' A placeholder description marks an item missing from the file. The user may
                    ' still add it, and answering No aborts with "Item not found." through the
                    ' Catch.
                    If (mobjItem2.StrItem = "Not in File" Or mobjItem2.StrItem = "Item Not in File") Then
                        PlayBeep()
                        If MsgBox("Item not on file, Add anyway?", MsgBoxStyle.YesNo, "CALRODOR Express- Add to Order?") <> MsgBoxResult.Yes Then
                            Throw New Exception("Item not found.")
                        End If
                    End If
                    ' A returned number of "000000" keeps what was typed as the item number;
                    ' otherwise the box is overwritten with the number the lookup returned.
                    If mobjItem2.StrItemNum = "000000" Then
                        mobjItem2.StrItemNum = txtItemNo.Text
                    Else
                        txtItemNo.Text = mobjItem2.StrItemNum
                    End If
                    txtItemNo.Text = mobjItem2.StrItemNum
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = "Retail: " & mobjItem2.StrRtlPak.Trim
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
                    ' Nothing found: whatever the lookup left in the description and retail fields
                    ' is shown, and False is returned with no message.
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = "Retail: " & mobjItem2.StrRtlPak.Trim
                    GetItemDetailsForOther = False
                End If
            End If
        Catch ex As Exception
            ' Every failure path ends here: the message is kept in mstrError, shown through
            ' StrMessage with 0 as its second argument, and the function reports False.
            mstrError = ex.Message
            StrMessage(mstrError, 0)
            GetItemDetailsForOther = False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the unit list as "n-UM" entries so that Val of the chosen text gives the unit
    ''' number (e.g. "2-BX" gives 2), which AddItemLineNew relies on. Returns False with a message
    ''' if anything fails.
    ''' </summary>
    Public Function LoadUnitCBOForOther(ByVal pobjItem As ClsSQLItem) As Boolean
        Try
            ' "0-SSU" always comes first, so the list is never empty and index 0 always exists.
            cboItemUnit.Items.Clear()
            cboItemUnit.Items.Add("0-SSU")

            ' A unit is offered only when its flag is "Y" or "1" and it is not the standard
            ' selling unit. Example: StrStdSell "2", StrU1SS "Y", StrU2SS "Y", the others "N"
            ' gives "0-SSU" and "1-" plus StrUM1; unit 2 is left out.
            If pobjItem.StrU1SS = "Y" Or pobjItem.StrU1SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "1" Then
                    cboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                End If
            End If

            If pobjItem.StrU2SS = "Y" Or pobjItem.StrU2SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "2" Then
                    cboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                End If
            End If

            If pobjItem.StrU3SS = "Y" Or pobjItem.StrU3SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "3" Then
                    cboItemUnit.Items.Add("3-" & pobjItem.StrUM3)
                End If
            End If

            If pobjItem.StrU4SS = "Y" Or pobjItem.StrU4SS = "1" Then
                If pobjItem.StrStdSell.Trim <> "4" Then
                    cboItemUnit.Items.Add("4-" & pobjItem.StrUM4)
                End If
            End If

            ' When cboUnit shows "Unit 1" the second entry is chosen. If only "0-SSU" exists,
            ' setting index 1 throws, the empty Catch ignores it, and index 0 stays selected.
            If cboUnit.SelectedItem = "Unit 1" Then  'for unit 1 select first by default
                cboItemUnit.SelectedIndex = 0   ' to get the combo box to expand and show list
                Try
                    cboItemUnit.SelectedIndex = 1
                Catch ex As Exception
                End Try
            Else
                cboItemUnit.SelectedIndex = 0
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs on Enter in the quantity box. It refuses to go on without an item number and adds a
    ''' line for any quantity that Val reads as nonzero. For zero it beeps and reselects the
    ''' quantity text. An empty quantity does nothing.
    ''' </summary>
    Public Sub ValidateQty()
        Dim strItemNo As String
        Dim strQty As String
        strItemNo = txtItemNo.Text
        strQty = txtQty.Text.Trim
        If strItemNo.Trim.Length = 0 Then
            MsgBox("Enter an item number before entering a quantity.")
            Exit Sub
        End If
        If strQty.Length > 0 Then
            ' Val reads leading digits only, so "12" and "12abc" both give 12, while "0" or "abc"
            ' gives 0 and counts as invalid.
            If Val(strQty) <> 0 Then
                AddItemLineNew()
                txtItemNo.Focus()
                txtItemNo.Select(0, strItemNo.Length)
            Else
                PlayBeep()
                StrMessage("Invalid quantity", 0)
                txtQty.Focus()
                txtQty.Select(0, strQty.Length)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Adds mobjItem2 as a line to the selected order with the typed quantity and chosen unit. It
    ''' then refreshes the grid and totals and clears the entry fields, whether the add succeeded or
    ''' not. mobjItem2 has to hold the looked-up item; if it is Nothing, the resulting exception is
    ''' shown through the Catch.
    ''' </summary>
    Public Sub AddItemLineNew()
        Dim Qty As Integer
        Dim Unit As String
        Try
            ' An empty or zero quantity becomes 1, so Enter in the unit box without a quantity
            ' adds one unit.
            Qty = Val(txtQty.Text)
            If Qty = 0 Then
                Qty = 1
            End If
            ' Val takes the leading digit of an entry such as "3-CS", giving 3; the number is then
            ' held and passed on as text.
            Unit = Val(cboItemUnit.Text)
            ' The item number sent to AddItem is the trimmed box text, replacing whatever number
            ' the lookup stored.
            mobjItem2.StrItemNum = Trim(txtItemNo.Text)
            ' On failure, the lines object's StrError is shown only when it has text; a failure
            ' with an empty StrError just beeps.
            If Not ObjSettings.ObjSelOrder.ObjLines.AddItem(mobjItem2, Qty, Unit) Then
                PlayBeep()
                If ObjSettings.ObjSelOrder.ObjLines.StrError.Trim.Length > 0 Then
                    MsgBox(ObjSettings.ObjSelOrder.ObjLines.StrError)
                End If
            Else
                ' PlaySound receives the current quantity as text from Str, which puts a leading
                ' space before a non-negative number (3 becomes " 3").
                PlaySound(Str(ObjSettings.ObjSelOrder.ObjLines.IntCurrentQty))
            End If
            ' The grid is reloaded before the totals, since UpdatePrices reads the cells the
            ' refresh binds.
            RefreshGridNew()
            UpdatePrices()
            txtItemNo.Text = ""
            txtQty.Text = ""
            lblItemDescription.Text = ""
            LblQOH.Text = " "
            LblQty.Text = " "
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the selected order's lines from scratch in the chosen sort order, binds them to
    ''' dgLines and lays out the columns for the compact or full view. It then restores the selected
    ''' row and clears the entry fields. ObjLines is replaced on each call, so a reference taken
    ''' before the call no longer matches ObjSettings.ObjSelOrder.ObjLines.
    ''' </summary>
    Public Sub RefreshGridNew()
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines Is Nothing Then
                ObjSettings.ObjSelOrder.ObjLines.Cleanup()
                ObjSettings.ObjSelOrder.ObjLines = New ClsSQLOrderLines
            End If

            ' The sort choices are filled only while the box is empty, so later calls keep the
            ' user's choice.
            If cboSortLinesBy.Items.Count = 0 Then
                ObjSettings.ObjSelOrder.ObjLines.LoadSortBy(cboSortLinesBy)
            End If
            ' The sort text is passed with " DESC " appended when chkSortDesc is ticked, e.g.
            ' "Item DESC ". An empty choice passes "" and leaves the order to LoadLines.
            If cboSortLinesBy.Text.Trim.Length > 0 Then
                If chkSortDesc.Checked Then
                    ObjSettings.ObjSelOrder.ObjLines.LoadLines(cboSortLinesBy.Text.Trim & " DESC ")
                Else
                    ObjSettings.ObjSelOrder.ObjLines.LoadLines(cboSortLinesBy.Text.Trim)
                End If
            Else
                ObjSettings.ObjSelOrder.ObjLines.LoadLines("")
            End If

            ' All the column layout below runs only when at least one row was loaded.
            dgLines.DataSource = ObjSettings.ObjSelOrder.ObjLines.Dt
            If Not dgLines.RowCount = 0 Then
                dgLines.AutoResizeColumns(System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells)
                dgLines.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
                ' The earlier row is marked selected only if its index still lies within the new
                ' rows.
                If mintSelItemRow >= 0 And mintSelItemRow < dgLines.Rows.Count Then
                    dgLines.Rows(mintSelItemRow).Selected = True
                End If
                ' Compact view: the key, line number, warehouse, unit and retail pack columns are
                ' hidden, and of the money columns only Extended stays visible.
                If chkShowAllCol.Checked = False Then
                    ' A hidden column is narrowed to its MinimumWidth, the least it takes (a smaller
                    ' width is raised to it on Windows and refused elsewhere).
                    dgLines.Columns("OrderID").Width = dgLines.Columns("OrderID").MinimumWidth
                    dgLines.Columns("OrderID").Visible = False
                    dgLines.Columns("LineNum").Width = dgLines.Columns("LineNum").MinimumWidth
                    dgLines.Columns("LineNum").Visible = False
                    If ObjSettings.BlnMultipleWarehouse = True Then
                        dgLines.Columns("Whse").Width = dgLines.Columns("Whse").MinimumWidth
                        dgLines.Columns("Whse").Visible = False
                    Else
                        dgLines.Columns("Whse").Visible = False
                    End If
                    dgLines.Columns("Item").Width = 60
                    dgLines.Columns("Unit").Width = dgLines.Columns("Unit").MinimumWidth
                    dgLines.Columns("Unit").Visible = False
                    dgLines.Columns("Qty").Width = 40
                    dgLines.Columns("UM").Width = 40
                    dgLines.Columns("UM").Visible = True
                    dgLines.Columns("ItemDesc").Width = 250
                    dgLines.Columns("RtlPak").Width = 40
                    dgLines.Columns("RtlPak").Visible = False
                    ' Price, Override and Retail each sit in their own Try, so an error on one of
                    ' those columns skips only that column's settings.
                    Try
                        dgLines.Columns("Price").Width = 40
                        dgLines.Columns("Price").Visible = False
                        dgLines.Columns("Price").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dgLines.Columns("Price").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try
                    Try
                        dgLines.Columns("Override").Width = 40
                        dgLines.Columns("Override").Visible = False
                        dgLines.Columns("Override").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dgLines.Columns("Override").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try
                    Try
                        dgLines.Columns("Retail").Width = 40
                        dgLines.Columns("Retail").Visible = False
                        dgLines.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dgLines.Columns("Retail").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try
                    dgLines.Columns("Extended").Width = 40
                    dgLines.Columns("Extended").Visible = True
                    dgLines.Columns("Extended").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgLines.Columns("Extended").DefaultCellStyle.Format = "c"
                    Try
                        ' The CR column is shown, 40 wide, only when BlnAllowCR is set and the
                        ' order type is 1; otherwise it is hidden.
                        If ObjSettings.BlnAllowCR = True Then
                            If ObjSettings.ObjSelOrder.IntType = 1 Then
                                dgLines.Columns("CR").Visible = True
                                dgLines.Columns("CR").Width = 40
                            Else
                                dgLines.Columns("CR").Visible = False
                                dgLines.Columns("CR").Width = 0
                            End If
                        Else
                            dgLines.Columns("CR").Visible = False
                        End If
                    Catch ex As Exception
                    End Try

                    ' For order type 2, the quantity and extended columns are hidden and the price
                    ' column is shown instead.
                    If ObjSettings.ObjSelOrder.IntType = "2" Then
                        dgLines.Columns("Qty").Visible = False
                        dgLines.Columns("Extended").Visible = False
                        dgLines.Columns("Price").Visible = True
                    End If
                Else
                    ' Full view: the line number, retail pack, unit, price and override columns
                    ' are shown at fixed widths, and the warehouse column only when
                    ' BlnMultipleWarehouse is set.
                    dgLines.Columns("LineNum").Width = 40
                    dgLines.Columns("LineNum").Visible = True
                    If ObjSettings.BlnMultipleWarehouse = True Then
                        dgLines.Columns("Whse").Width = 50
                        dgLines.Columns("Whse").Visible = True
                    Else
                        dgLines.Columns("Whse").Visible = False
                    End If
                    dgLines.Columns("Item").Width = 60
                    dgLines.Columns("ItemDesc").Width = 250
                    dgLines.Columns("RtlPak").Width = 40
                    dgLines.Columns("RtlPak").Visible = True
                    dgLines.Columns("Unit").Width = 40
                    dgLines.Columns("Unit").Visible = True
                    dgLines.Columns("Qty").Width = 40
                    dgLines.Columns("UM").Width = 40
                    Try
                        dgLines.Columns("Price").Width = 40
                        dgLines.Columns("Price").Visible = True
                        dgLines.Columns("Price").Visible = True
                        dgLines.Columns("Price").Visible = True
                        dgLines.Columns("Price").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try
                    Try
                        dgLines.Columns("Override").Width = 40
                        dgLines.Columns("Override").Visible = True
                        dgLines.Columns("Override").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dgLines.Columns("Override").DefaultCellStyle.Format = "c"
                    Catch ex As Exception
                    End Try
                    dgLines.Columns("Extended").Width = 40
                    dgLines.Columns("Extended").Visible = True
                    dgLines.Columns("Extended").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgLines.Columns("Extended").DefaultCellStyle.Format = "c"
                    Try
                        If ObjSettings.BlnAllowCR = True Then
                            If ObjSettings.ObjSelOrder.IntType = "1" Then
                                dgLines.Columns("CR").Visible = True
                                dgLines.Columns("CR").Width = 40
                            Else
                                dgLines.Columns("CR").Visible = False
                                dgLines.Columns("CR").Width = 0
                            End If
                        Else
                            dgLines.Columns("CR").Visible = False
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' Header sorting is turned off on every column, so clicking a header cannot reorder
            ' rows; order comes only from cboSortLinesBy and chkSortDesc.
            For czz As Integer = 0 To dgLines.ColumnCount - 1 Step 1
                dgLines.Columns.Item(czz).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Because the entry fields are cleared here, every caller, including the sort and view
            ' handlers, ends with an empty, focused item box.
            txtItemNo.Text = ""
            txtQty.Text = ""
            lblItemDescription.Text = ""
            lblRtlPakDesc.Text = ""
            LblQOH.Text = ""
            LblQty.Text = " "
            txtItemNo.Focus()
            LoadTotalTab()
            If dgLines.Rows.Count > 0 Then
                ' A saved index outside the rows (none yet, or past the end after a delete) falls
                ' back to the first row.
                If mintSelItemRow < 0 OrElse mintSelItemRow >= dgLines.Rows.Count Then
                    mintSelItemRow = 0
                End If
                ' The current cell is put on the Item column of the remembered row, which also
                ' scrolls that row into view.
                dgLines.CurrentCell = dgLines.Rows(mintSelItemRow).Cells("Item")
                ' Once the order has any line, each branch here disables cboOrderType, so the
                ' order type cannot be changed while lines exist.
                If ObjSettings.ObjSelOrder.IntType = 1 Then
                    cboOrderType.Enabled = False
                ElseIf ObjSettings.ObjSelOrder.IntType = EnumOrderType.DE Then
                    cboOrderType.Enabled = False
                Else
                    cboOrderType.Enabled = False
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
#Region "USER INPUT"
    ''' <summary>
    ''' Each of these three handlers reloads the grid and then recomputes the total, because a view
    ''' or sort change rebinds the rows.
    ''' </summary>
    Private Sub ChkShowAllCol_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowAllCol.CheckedChanged
        RefreshGridNew()
        UpdatePrices()
    End Sub
    Private Sub CboSortLinesBy_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSortLinesBy.SelectedIndexChanged
        RefreshGridNew()
        UpdatePrices()
    End Sub
    Private Sub ChkSortDesc_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSortDesc.CheckedChanged
        RefreshGridNew()
        UpdatePrices()
    End Sub
    Private Sub TxtItemNo_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtItemNo.DoubleClick
        Load10Key("Item")
    End Sub
    ''' <summary>
    ''' Filters typed characters. Digits pass while the trimmed text has at most 15 characters,
    ''' Backspace passes, Enter is swallowed, and anything else is refused with a beep. A non-digit
    ''' typed into an empty box first opens the item search with that character as the filter and is
    ''' still refused afterwards.
    ''' </summary>
    Private Sub TxtItemNo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtItemNo.KeyPress
        Dim strItemShow As String
        Dim strName As String
        Dim intLen As Integer

        Try
            strItemShow = txtItemNo.Text.Trim
            strName = "Item/UPC Number"
            intLen = 15
            intLen = 15
            Select Case e.KeyChar
                Case ChrW(Keys.Return) '.Enter
                    e.Handled = True
                Case "0"c To "9"c
                    If strItemShow.Length > intLen Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage(strName & " cannot be greater than " & intLen.ToString & " numbers.", 0)
                        Exit Sub
                    End If
                Case ChrW(Keys.Back)
                Case Else
                    If strItemShow.Length = 0 Then
                        PerformSearch(e.KeyChar)
                        PlayBeep()
                        e.Handled = True
                        StrMessage("Not a valid number (" & e.KeyChar & ")", 0)
                    Else
                        PlayBeep()
                        e.Handled = True
                        StrMessage("Not a valid number (" & e.KeyChar & ")", 0)
                    End If
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub TxtQty_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtQty.DoubleClick
        Load10Key("Qty")
    End Sub
    ''' <summary>
    ''' Enter runs ValidateQty; any other key only stores its key code in mstrError.
    ''' </summary>
    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtQty.KeyDown
        Dim strItemNo As String
        Dim strQty As String
        Try
            strItemNo = txtItemNo.Text
            strQty = txtQty.Text.Trim
            Select Case e.KeyCode
                Case Keys.Enter
                    ValidateQty()
                Case Else
                    mstrError = e.KeyCode
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Does the same add-or-reject as ValidateQty but without the item-number check, and reports
    ''' the outcome. It returns True for an empty or nonzero quantity, since AddItemLineNew handles
    ''' its own errors. A zero quantity beeps, shows "Invalid quantity" and returns False.
    ''' </summary>
    Public Function ValidateQty2() As Boolean
        Dim strItemNo As String, strQty As String
        Try
            strItemNo = txtItemNo.Text
            strQty = txtQty.Text.Trim
            If strQty.Length > 0 Then
                If Val(strQty) <> 0 Then
                    AddItemLineNew()
                    txtItemNo.Focus()
                    txtItemNo.Select(0, strItemNo.Length)
                Else
                    txtQty.Focus()
                    txtQty.Select(0, strQty.Length)
                    Throw New Exception("Invalid quantity")
                End If
            End If
            Return True
        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The quantity accepts digits only, at most 5: a digit is refused once the trimmed text
    ''' already has 5 characters, so "12345" cannot grow to six. Enter is swallowed here; its work
    ''' is done in TxtQty_KeyDown.
    ''' </summary>
    Private Sub TxtQty_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtQty.KeyPress
        Dim strQTY As String
        Dim strName As String
        Dim intLen As Integer

        Try
            strQTY = txtQty.Text.Trim
            strName = "Quantity"
            intLen = 5
            Select Case e.KeyChar
                Case ChrW(Keys.Return) '.Enter
                    e.Handled = True
                Case "0"c To "9"c
                    If strQTY.Length >= intLen Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage(strName & " cannot be greater than " & intLen.ToString & " numbers.", 0)
                        Exit Sub
                    End If
                Case ChrW(Keys.Back)
                Case Else
                    PlayBeep()
                    e.Handled = True
                    StrMessage("Not a valid number (" & e.KeyChar & ")", 0)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the unit box adds the line straight away with whatever quantity is typed, or 1 if
    ''' none.
    ''' </summary>
    Private Sub CboItemUnit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cboItemUnit.KeyDown
        Dim strItemNo As String
        Try
            strItemNo = txtItemNo.Text
            Select Case e.KeyCode
                Case Keys.Enter
                    AddItemLineNew()
                    txtItemNo.Focus()
                    txtItemNo.Select(0, strItemNo.Length)
                Case Else
                    mstrError = e.KeyCode
            End Select

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Swallows the Enter character, which CboItemUnit_KeyDown has already acted on.
    ''' </summary>
    Private Sub CboItemUnit_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cboItemUnit.KeyPress
        Try
            Select Case e.KeyChar
                Case ChrW(Keys.Return) '.Enter
                    e.Handled = True
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Totals the Extended column of every grid row into lblOrdTot and shows how many rows could
    ''' not be read as a price. An error outside the per-row Try leaves both labels as they were.
    ''' </summary>
    Public Sub UpdatePrices()
        Dim sngExt As Single
        Dim sngTot As Single
        Dim sngTotal As Single
        Dim intNumLineWithoutPrice As Integer = 0
        Try
            sngExt = 0
            sngTot = 0
            sngTotal = 0
            For intRow As Integer = 0 To dgLines.RowCount - 1
                Try
                    ' A cell that Val cannot convert throws; the row is counted as without pricing
                    ' and adds 0.
                    sngExt = Val(dgLines.Rows(intRow).Cells("Extended").Value)
                Catch ex As Exception
                    intNumLineWithoutPrice = intNumLineWithoutPrice + 1
                    sngExt = 0
                End Try
                sngTot = sngTot + Val(sngExt.ToString("N2"))
                sngTotal = sngTotal + sngExt
            Next
            ' The problem label is hidden again whenever every row reads cleanly, so it never
            ' shows a stale count.
            If intNumLineWithoutPrice > 0 Then
                lblProblemItems.Text = "Lines without pricing: " & intNumLineWithoutPrice
                lblProblemItems.Visible = True
            Else
                lblProblemItems.Text = "Lines without pricing: "
                lblProblemItems.Visible = False
            End If
            ' The label shows the running sum with two decimals, e.g. rows of 12.50 and 3.25 give
            ' "15.75".
            lblOrdTot.Text = sngTotal.ToString("N2")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows a wait cursor over the button while the modal search is open; the cursor is set back
    ''' on both success and failure.
    ''' </summary>
    Private Sub BtnItemSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnItemSearch.Click
        Try
            StrMessage("", 0)
            btnItemSearch.Cursor = Cursors.WaitCursor
            PerformSearch("")
            btnItemSearch.Cursor = Cursors.Arrow
            StrMessage("", 0)
        Catch ex As Exception
            btnItemSearch.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the item search as a modal dialog, with frmParent pointing back to this form and
    ''' mstrFilterBy set to the criteria, or "" when blank. The dialog is closed, disposed and set
    ''' to Nothing afterwards, so each search builds a new one. Errors are ignored.
    ''' </summary>
    Private Sub PerformSearch(pstrCritera As String)
        Try
            If frmItemSearch2 Is Nothing Then
                frmItemSearch2 = New FrmDEPItemSearch2
            End If
            If frmItemSearch2.frmParent Is Nothing Then
                frmItemSearch2.frmParent = Me
            End If
            mstrFilterBy = ""
            If pstrCritera.Trim.Length > 0 Then
                mstrFilterBy = pstrCritera
            End If
            frmItemSearch2.ShowDialog()
            frmItemSearch2.Close()
            frmItemSearch2.Dispose()
            frmItemSearch2 = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears the data on the configured scanner type. Confirmation is skipped when
    ''' mblnAlreadyLoaded is True, because OrElse stops before the MsgBox. Otherwise only Yes goes
    ''' ahead, and No or Cancel do nothing.
    ''' </summary>
    Private Sub BtnScannerClear_Click(sender As System.Object, e As System.EventArgs) Handles btnScannerClear.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If mblnAlreadyLoaded OrElse MsgBox("Items have not been loaded, if items exist on the scanner they will be deleted. Are you sure you would like to clear the scanner?", MsgBoxStyle.YesNoCancel, "CALRODOR Express - Clear Scanner Data?") = MsgBoxResult.Yes Then
                ' Each clear helper reports failure by returning False with its reason in
                ' mstrError, which is rethrown here so the Catch shows it and resets the cursor.
                Select Case ObjSettings.IntScanType
                    Case enumScannerTypes.Opticon_1D
                        If Not Clear() Then
                            Throw New Exception(mstrError)
                        Else
                            ' After a successful clear through Clear or ClearCS3070,
                            ' mblnAlreadyLoaded goes back to False so the next clear asks again;
                            ' the text and CSV paths leave it unchanged.
                            mblnAlreadyLoaded = False
                        End If
                    Case enumScannerTypes.Text_File
                        If Not ClearDataViaText() Then
                            Throw New Exception(mstrError)
                        End If
                    Case enumScannerTypes.ASCII_CSV_File
                        If Not ClearDataViaCSV() Then
                            Throw New Exception(mstrError)
                        End If
                    Case enumScannerTypes.Opticon_9728_X_2D_SG
                        MsgBox("Opticon 9728 is not supported in this version. Download version 1.1.38")
                    Case enumScannerTypes.Opticon_T6_1D
                        If Not ClearCS3070() Then
                            Throw New Exception(mstrError)
                        Else
                            mblnAlreadyLoaded = False
                        End If
                    Case Else
                        Throw New Exception("Scanner type not available.")
                End Select
            End If
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
End Class
