''' <summary>
''' Searches the items available to the currently selected order and lets the user add, change or
''' remove that order's lines with an on-screen keypad. On load it takes order data from
''' ObjSettings.ObjSelOrder and the starting search text from either strData (when BlnOrdEntryV2) or
''' frmParent, fills CboBH and runs LoadGrid, which turns the search fields into a filter expression
''' through StrFilter and binds mobjItemSearch.DtHistory to dg. Entering a row stores its index in
''' mintCurrrentRow and RefreshLineDetail shows the four unit quantities and enables the unit
''' buttons. Keypad digits accumulate in strData, and Enter or a unit button writes that quantity
''' through AddItemLine, UpdateItemLine or DeleteItemLine, which call ObjSelOrder.ObjLines and then
''' refresh whichever parent form matches BlnOrdEntryV2. The caller must set the parent field for
''' the active mode before showing the form, because the sound and refresh calls go through it.
''' </summary>
Public Class FrmDEPItemSearch2

    ''' <summary>
    ''' Parent used when ObjSettings.BlnOrdEntryV2 is False: on load it supplies the unit index and
    ''' the filter text, and after each order change it receives PlaySound, RefreshGridNew and
    ''' UpdatePrices.
    ''' </summary>
    Public frmParent As frmDEPOrderEdit
    ''' <summary>
    ''' Parent used when BlnOrdEntryV2 is True. It is only called for sounds and refreshes; in this
    ''' mode the starting search text arrives in strData instead.
    ''' </summary>
    Public frmParent2 As FrmZALVERIAOrderEdit

    ''' <summary>
    ''' Created on load if not already set, and released through CleanUp on Cancel; every LoadGrid
    ''' call queries it.
    ''' </summary>
    Private mobjItemSearch As ClsDEPItemSearch
    ''' <summary>
    ''' Receives the order's IntType on load. The guaranteed-return checks read ObjSelOrder.IntType
    ''' directly rather than this copy.
    ''' </summary>
    Private mstrOrderType As String = "O"
    Private mstrDefReason As String = ""
    ''' <summary>
    ''' Holds the filter expression of the last load. LoadGrid overwrites it, and after an empty
    ''' first query it holds the widened UPC form.
    ''' </summary>
    Private mstrFilterBy As String = ""
    ''' <summary>
    ''' Column name and direction re-applied to dg after each load. Dg_RowEnter flips mblnSortDesc
    ''' when a header row is entered, so a change takes effect on the next LoadGrid.
    ''' </summary>
    Private mstrSortBy As String = "Item"
    Private mblnSortDesc As Boolean = False

    Private mstrError As String = ""
    Private mstrSearchData As String = ""
    ''' <summary>
    ''' Unit passed to the order line methods by ProcessEnter and the grid quantity methods. "1" to
    ''' "4" pick that unit's quantity cell; any other value, such as the "0" set in V2 mode, falls
    ''' back to the row's StdSell unit.
    ''' </summary>
    Private mstrDefaultUnit As String = "0"
    Private mstrPrevUnit As String = ""
    Private mstrPrevQty As String = ""
    Private mintSelUnit As Integer = 0
    ''' <summary>
    ''' Cleared after each Enter click; no other shown code reads it.
    ''' </summary>
    Private mobjItem As ClsSQLItem
    Public blnEnterQty As Boolean = True
    Public blnEnterPrice As Boolean = False
    ''' <summary>
    ''' Set back to True after each quantity that is successfully written by Enter or a unit button.
    ''' </summary>
    Public blnSSU As Boolean = True
    ''' <summary>
    ''' Has two roles: on load in V2 mode it carries the caller's search text, and afterwards it
    ''' accumulates the keypad digits of the quantity being entered. It is emptied at both
    ''' hand-overs so digits never mix with search text.
    ''' </summary>
    Public strData As String = ""
    ''' <summary>
    ''' Row index that RefreshLineDetail and every quantity write use. It is set only when a row is
    ''' entered, so it can point at a different item once the grid is rebound by a later load.
    ''' </summary>
    Private mintCurrrentRow As Integer = 0
    Private mstrItemNum As String = ""

    Private Sub FrmDEPItemSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A single dot resets the message label to black without leaving it blank.
            StrMessage(".")
            ' Keeps an existing search object, so LoadGrid always has one to query.
            If mobjItemSearch Is Nothing Then mobjItemSearch = New ClsDEPItemSearch
            'Add order variables 
            If ObjSettings.ObjSelOrder Is Nothing Then Throw New Exception("Order not valid.")
            ' IntType is stored in a String field through implicit conversion, e.g. 1 becomes "1".
            mstrOrderType = ObjSettings.ObjSelOrder.IntType
            mstrDefReason = ObjSettings.ObjSelOrder.StrDefaultCR
            Me.lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer
            ' In V2 mode the search text is moved from strData into txtItem and mstrFilterBy, then
            ' strData is cleared so the first keypad digit starts a fresh quantity.
            If ObjSettings.BlnOrdEntryV2 Then
                mstrDefaultUnit = "0"
                mstrFilterBy = strData
                txtItem.Text = strData
                strData = ""
            Else
                ' SelectedIndex becomes a string, e.g. index 2 gives "2", which ProcessEnter uses
                ' as unit 2. Index 0, or -1 for no selection, falls back to the row's StdSell
                ' unit.
                mstrDefaultUnit = frmParent.cboUnit.SelectedIndex
                mstrFilterBy = frmParent.mstrFilterBy
                txtItem.Text = frmParent.mstrFilterBy
            End If

            ' CboBH must be filled and cleared before LoadGrid, because StrFilter reads CboBH.Text
            ' and a leftover selection would add a PHNum clause to the first search.
            LoadBH()
            'Load initial values
            LoadGrid()
            ' Places the form at a fixed screen position after the first search.
            Me.Location = New Point(20, 20)
        Catch ex As Exception
            ' Any failure, including a missing order, is shown in red in the label and the form
            ' stays open.
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub LoadBH()
        Try
            ' The combo is enabled only when there are headings to choose from. StrFilter later
            ' uses the text after the first colon of the shown "Display" value as PHNum.
            If ObjSettings.ObjClasses.IntProductHeading2Count > 0 Then
                CboBH.DataSource = ObjSettings.ObjClasses.DtProductHeadings2
                CboBH.DisplayMember = "Display"
                CboBH.Enabled = True
            Else
                CboBH.DataSource = Nothing
                CboBH.Enabled = False
            End If
            ' If ChkBH was checked, clearing it raises CheckedChanged, which disables CboBH; if it
            ' was already clear, no event fires and CboBH keeps the Enabled value set above.
            ChkBH.Checked = False
            ' With no selection the combo text is normally empty, so StrFilter adds no PHNum
            ' clause.
            CboBH.SelectedIndex = -1
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)

        End Try

    End Sub

    Private Function LoadGrid() As Boolean
        Try
            ' The filter is rebuilt from the current search fields on every call, not reused from
            ' the last search. When Find has already cleared the fields and CboBH and txtStatus
            ' are empty, the result is empty and the load stops below with dg keeping its rows.
            mstrFilterBy = StrFilter()
            ' An empty filter ends the load with the message in mstrError and a False result,
            ' leaving dg bound to its previous data.
            If mstrFilterBy.Trim = "" Then
                Throw New Exception("Restrict the search by entering a partial description, item# or scancode.")
            End If
            ' Queries with the filter, the sort column and the direction, e.g. "Item like 'BOLT%'
            ' " sorted by "Item" ascending.
            dg.DataSource = mobjItemSearch.DtHistory(mstrFilterBy, mstrSortBy, mblnSortDesc)
            ' When nothing matches, every "Item like" clause is rewritten as an OR over the four
            ' UPC columns and the query runs again. Example: "Item like '123%' " becomes "(UPC1
            ' like '123%'  or UPC2 like '123%'  or UPC3 like '123%'  or UPC4 like '123%'  ) ".
            ' Other clauses are copied into each alternative, and a filter with no "Item like" or
            ' UPC clause gives four identical alternatives, so the second query matches the same
            ' rows as the first.
            If dg.RowCount = 0 Then
                Dim lstrSearch As String = mstrFilterBy.Replace("Item like", "UPC1 like")
                mstrFilterBy = "(" & lstrSearch
                lstrSearch = lstrSearch.Replace("UPC1", "UPC2")
                mstrFilterBy &= " or " & lstrSearch
                lstrSearch = lstrSearch.Replace("UPC2", "UPC3")
                mstrFilterBy &= " or " & lstrSearch
                lstrSearch = lstrSearch.Replace("UPC3", "UPC4")
                mstrFilterBy &= " or " & lstrSearch & " ) "
                ' The retry always sorts by "Item", while mstrFilterBy keeps the widened
                ' expression.
                dg.DataSource = mobjItemSearch.DtHistory(mstrFilterBy, "Item", mblnSortDesc)
            End If
            dg.AutoResizeColumns()
            ' Still no rows after the UPC retry: the load fails with "No data found" in mstrError.
            If dg.RowCount = 0 Then Throw New Exception("No data found")
            ' A column name missing from the result throws and ends this block with no message,
            ' leaving that column and the ones after it at their default visibility.
            Try
                With dg
                    .Columns("Item").Visible = True
                    .Columns("RtlPak").Visible = True
                    .Columns("Retail").Visible = True
                    .Columns("SSPrice").Visible = True
                    .Columns("ItemNum").Visible = True
                    .Columns("SSUQOH").Visible = True
                    .Columns("U1Qty").Visible = False
                    .Columns("U1Price").Visible = False
                    .Columns("U2Qty").Visible = False
                    .Columns("U2Price").Visible = False
                    .Columns("U3Qty").Visible = False
                    .Columns("U3Price").Visible = False
                    .Columns("U4Qty").Visible = False
                    .Columns("U4Price").Visible = False
                    .Columns("Whse").Visible = False
                    .Columns("UM1").Visible = False
                    .Columns("UM2").Visible = False
                    .Columns("UM3").Visible = False
                    .Columns("UM4").Visible = False
                    .Columns("U1ss").Visible = False
                    .Columns("U2ss").Visible = False
                    .Columns("U3ss").Visible = False
                    .Columns("U4ss").Visible = False
                    .Columns("QM1").Visible = False
                    .Columns("QM2").Visible = False
                    .Columns("QM3").Visible = False
                    .Columns("QM4").Visible = False
                    .Columns("UPC1").Visible = False
                    .Columns("UPC2").Visible = False
                    .Columns("UPC3").Visible = False
                    .Columns("UPC4").Visible = False
                    .Columns("GuReturn").Visible = False
                    .Columns("SubItem").Visible = False
                    .Columns("Status").Visible = False
                    .Columns("StdSell").Visible = False
                    .Columns("CatNum").Visible = False
                    .Columns("SCNum").Visible = False
                    .Columns("PCNum").Visible = False
                    .Columns("Brand").Visible = False
                    .Columns("PHNum").Visible = False
                End With
            Catch ex As Exception

            End Try
            ' These lines are outside the inner Try, so a missing SSPrice, Retail, SSUQOH or Qty
            ' column fails the whole load.
            dg.Columns("SSPrice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("SSUQOH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Qty cannot be sorted by clicking its header.
            dg.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable
            ' Re-applies the stored sort after each bind, because a new DataSource does not carry
            ' over the user's sort.
            If mblnSortDesc Then
                dg.Sort(dg.Columns(mstrSortBy), System.ComponentModel.ListSortDirection.Descending)
            Else
                dg.Sort(dg.Columns(mstrSortBy), System.ComponentModel.ListSortDirection.Ascending)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the search expression passed to DtHistory, joining criteria with AND. Values are
    ''' upper-cased and single quotes doubled. An empty result means no criteria were given.
    ''' </summary>
    Private Function StrFilter() As String
        Try
            Dim lstrValue As String = ""
            Dim lstrFilter As String = ""
            Try
                ' Takes the text after the first colon of the heading combo, e.g. "12:AB" gives
                ' PHNum = 'AB'. Empty text or text with no colon throws on the index, the inner
                ' Catch swallows it and no heading clause is added.
                lstrValue = CboBH.Text.Split(":")(1)
                If lstrValue.Length > 0 Then
                    lstrValue = lstrValue.ToUpper.Replace("'", "''")
                    ' lstrFilter is always empty here, so the heading clause never gets a leading
                    ' AND.
                    If lstrFilter.Trim.Length > 0 Then lstrFilter &= " AND "
                    lstrFilter &= "PHNum = '" & lstrValue & "' "
                End If
            Catch ex As Exception

            End Try
            ' The item number is matched anywhere in ItemNum, e.g. 123 gives "ItemNum like '%123%'
            ' ". Upper-casing and doubling quotes keep a typed quote inside the literal.
            lstrValue = txtItemNo.Text.Trim
            If lstrValue.Length > 0 Then
                lstrValue = lstrValue.ToUpper.Replace("'", "''")
                If lstrFilter.Trim.Length > 0 Then lstrFilter &= " AND "
                If chkContains.Checked Then
                    lstrFilter &= "ItemNum like '%" & lstrValue & "%' "
                Else
                    lstrFilter &= "ItemNum like '%" & lstrValue & "%' "
                End If
            End If
            lstrValue = txtItem.Text.Trim
            If lstrValue.Length > 0 Then
                lstrValue = lstrValue.ToUpper.Replace("'", "''")
                If lstrFilter.Trim.Length > 0 Then lstrFilter &= " AND "
                ' chkContains picks a match anywhere in the description or at its start. Example:
                ' o'ring gives "Item like 'O''RING%' ", or "Item like '%O''RING%' " when checked.
                ' LoadGrid's UPC retry depends on this exact "Item like" spelling.
                If chkContains.Checked Then lstrFilter &= "Item like '%" & lstrValue & "%' " Else lstrFilter &= "Item like '" & lstrValue & "%' "
            End If
            lstrValue = txtStatus.Text.Trim
            If lstrValue.Length > 0 Then
                lstrValue = lstrValue.ToUpper.Replace("'", "''")
                If lstrFilter.Trim.Length > 0 Then lstrFilter &= " AND "
                lstrFilter &= "Status = '" & lstrValue & "' "
            End If
            lstrValue = txtUPC.Text.Trim
            If lstrValue.Length > 0 Then
                lstrValue = lstrValue.ToUpper.Replace("'", "''")
                If lstrFilter.Trim.Length > 0 Then lstrFilter &= " AND "
                ' The four UPC tests are wrapped in parentheses so their ORs stay one term inside
                ' the AND chain, e.g. "( UPC1 like '%0123%'  OR ... OR UPC4 like '%0123%' )".
                lstrFilter &= "( UPC1 like '%" & lstrValue & "%' "
                lstrFilter &= " OR UPC2 like '%" & lstrValue & "%' "
                lstrFilter &= " OR UPC3 like '%" & lstrValue & "%' "
                lstrFilter &= " OR UPC4 like '%" & lstrValue & "%' )"
            End If
            Return lstrFilter
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return ""
        End Try
    End Function

    Private Sub TxtItem_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItem.KeyDown
        Try
            Dim lstrValue As String = Me.txtItem.Text.Trim
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter in the description box runs the same search as the Find button. Find
                    ' has already shown its error, so this shows it again in the label.
                    If Find() = False Then StrMessage(mstrError, 1)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtItem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtItem.KeyPress
        Try
            Dim lstrValue As String = Me.txtItemNo.Text.Trim
            Select Case e.KeyChar
                Case Is = ChrW(Keys.Enter)
                    ' Marks Enter as handled so the key is not passed on to the box after KeyDown
                    ' has already run the search.
                    e.Handled = True
                Case Is = ChrW(Keys.Back)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtItemNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemNo.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If Find() = False Then StrMessage(mstrError, 1)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtItemNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtItemNo.KeyPress
        Try
            Dim lstrValue As String = Me.txtItemNo.Text.Trim
            Dim lstrLabel As String = "Item#"
            Dim lintLength As Integer = 6
            Select Case e.KeyChar
                Case Is = ChrW(Keys.Enter)
                    ' Enter is consumed here; KeyDown has already run the search.
                    e.Handled = True
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ' The length is measured before the new character is inserted, so with six
                    ' digits present the seventh is refused: item numbers are limited to six
                    ' digits.
                    If lstrValue.Length >= lintLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(lstrLabel & " cannot be greater than " & lintLength.ToString & " digits.")
                    End If
                Case Is = ChrW(Keys.Back)
                ' Any other character, including control keys other than Backspace and Enter, is
                ' refused with a beep and a message.
                Case Else
                    Beep()
                    e.Handled = True
                    StrMessage("Not a valid number (" & e.KeyChar & ")")
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtStatus_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStatus.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter in the status box runs Find too, but Find refuses a search that sets
                    ' only the status.
                    If Find() = False Then StrMessage(mstrError, 1)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtStatus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStatus.KeyPress
        Try
            Dim lstrValue As String = Me.txtStatus.Text.Trim
            Dim lstrLabel As String = "Status"
            Dim lintLength As Integer = 1
            Dim lstrKey As String = ""
            Select Case e.KeyChar
                Case Is = ChrW(Keys.Enter)
                    e.Handled = True
                ' Lower-case a, d and i are changed to upper case by rewriting e.KeyChar before
                ' the box inserts them. The one-character limit is checked against the text before
                ' the key is added.
                Case "a", "d", "i", "A", "D", "I", " "
                    lstrKey = e.KeyChar
                    e.KeyChar = lstrKey.ToUpper
                    If lstrValue.Length >= lintLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(lstrLabel & " cannot be greater than " & lintLength.ToString & " character.")
                    End If
                Case Is = ChrW(Keys.Back)
                Case Else
                    Beep()
                    e.Handled = True
                    StrMessage("Not a status, should be (A,D or I)")
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub Txtupc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUPC.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter in the UPC box runs the search.
                    If Find() = False Then StrMessage(mstrError, 1)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub Txtupc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUPC.KeyPress
        Try
            Dim lstrValue As String = Me.txtUPC.Text.Trim
            Dim lstrLabel As String = "UPC#"
            ' UPC input is limited to 15 digits, counted on the trimmed text before the key is
            ' added.
            Dim lintLength As Integer = 15
            Select Case e.KeyChar
                Case Is = ChrW(Keys.Enter)
                    e.Handled = True
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    If lstrValue.Length >= lintLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(lstrLabel & " cannot be greater than " & lintLength.ToString & " digits.")
                    End If
                Case Is = ChrW(Keys.Back)
                Case Else
                    Beep()
                    e.Handled = True
                    StrMessage("Not a valid number (" & e.KeyChar & ")")
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ' Find already shows its own error; throwing here shows mstrError again and resets the
            ' button cursor.
            If Find() = False Then Throw New Exception(mstrError)
        Catch ex As Exception
            btnFind.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function Find() As Boolean
        Try
            ' Clears the previous error and shows the usage hint, which any error below replaces.
            mstrError = ""
            StrMessage("Enter search criteria and click Find.  Click a quantity and select Enter to add it to the order.")
            ' This check allows CboBH, description, item number or UPC but ignores txtStatus, so a
            ' status alone cannot start a search even though StrFilter would accept it.
            If CboBH.SelectedIndex < 0 AndAlso txtItem.Text.Trim = "" AndAlso txtItemNo.Text.Trim = "" AndAlso txtUPC.Text.Trim = "" Then
                Throw New Exception("Restrict the search by entering a partial description, item# or scancode.")
            End If
            ' Only the button's cursor changes while the grid loads.
            btnFind.Cursor = Cursors.WaitCursor
            ' LoadGrid does not show its own error; it is rethrown here so it reaches the label.
            If LoadGrid() = False Then Throw New Exception(mstrError)
            ' The three boxes are cleared only after a successful load. txtStatus and CboBH keep
            ' their values and go on restricting later loads, including the reloads done after an
            ' order change.
            txtItem.Text = ""
            txtItemNo.Text = ""
            txtUPC.Text = ""
            btnFind.Cursor = Cursors.Arrow
            Return True
        Catch ex As Exception
            ' The cursor is restored on failure as well, because the line that resets it above is
            ' skipped.
            btnFind.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    'Events
    Private Sub Dg_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dg.RowEnter
        ' Events with no column index are ignored.
        If e.ColumnIndex < 0 Then Exit Sub
        Dim strName As String = dg.Columns(e.ColumnIndex).Name()
        ' All unit buttons start disabled; RefreshLineDetail re-enables only those whose U?SS cell
        ' is "Y", so a row that sells no unit leaves all four off.
        btnU1.Enabled = False
        btnU2.Enabled = False
        btnU3.Enabled = False
        btnU4.Enabled = False
        Debug.Print("Sort the data")
        ' A negative row index flips the stored direction: if dg is not currently sorted
        ' descending the next load sorts descending, otherwise ascending. It also resets the row
        ' index to 0.
        If e.RowIndex < 0 Then
            mblnSortDesc = False
            If dg.SortOrder <> SortOrder.Descending Then mblnSortDesc = True
            mintCurrrentRow = 0
        Else
            Try
                If e.RowIndex >= 0 Then
                    ' Remembers the row so later keypad and unit button writes know which item to
                    ' change.
                    mintCurrrentRow = e.RowIndex
                    RefreshLineDetail()

                End If
            Catch ex As Exception
                ' Only a failure thrown by RefreshLineDetail reaches here, and RefreshLineDetail
                ' catches its own errors.
                StrMessage("Could not open detail.")
            End Try
        End If

    End Sub

    Private Sub RefreshLineDetail()
        Try
            Debug.Print(mintCurrrentRow)
            ' Reads the row by column name. Any failure below, such as a missing column, jumps to
            ' the Catch, which blanks the selected-item label and leaves the buttons and boxes
            ' partly updated.
            mstrItemNum = dg.Item("ItemNum", mintCurrrentRow).Value
            lblSelItem.Text = dg.Item("ItemNum", mintCurrrentRow).Value & "-" & dg.Item("Item", mintCurrrentRow).Value
            ' Clears the quantity box so the previous item's digits are not shown for this item.
            txtQty.Text = ""
            ' Unit 1 shows only its unit name; units 2 and 3 add the QM value in parentheses, e.g.
            ' "CS (12)".
            btnU1.Text = dg.Item("UM1", mintCurrrentRow).Value
            txtU1Qty.Text = dg.Item("U1Qty", mintCurrrentRow).Value
            ' When the unit is sellable its button is enabled and the box shows quantity and price
            ' joined by a dash, e.g. 3 and 1.50 give "3-1.50"; otherwise the box shows only the
            ' quantity.
            If dg.Item("U1SS", mintCurrrentRow).Value = "Y" Then
                btnU1.Enabled = True
                txtU1Qty.Text = dg.Item("U1Qty", mintCurrrentRow).Value & "-" & dg.Item("U1Price", mintCurrrentRow).Value
            End If
            btnU2.Text = dg.Item("UM2", mintCurrrentRow).Value & " (" & dg.Item("QM2", mintCurrrentRow).Value & ")"
            txtU2Qty.Text = dg.Item("U2Qty", mintCurrrentRow).Value
            If dg.Item("U2SS", mintCurrrentRow).Value = "Y" Then
                btnU2.Enabled = True
                txtU2Qty.Text = dg.Item("U2Qty", mintCurrrentRow).Value & "-" & dg.Item("U2Price", mintCurrrentRow).Value
            End If
            btnU3.Text = dg.Item("UM3", mintCurrrentRow).Value & " (" & dg.Item("QM3", mintCurrrentRow).Value & ")"
            txtU3Qty.Text = dg.Item("U3Qty", mintCurrrentRow).Value
            If dg.Item("U3SS", mintCurrrentRow).Value = "Y" Then
                btnU3.Enabled = True
                txtU3Qty.Text = dg.Item("U3Qty", mintCurrrentRow).Value & "-" & dg.Item("U3Price", mintCurrrentRow).Value
            End If
            ' Unit 4 gets parentheses only when it has a name, so an item without a fourth unit
            ' shows a blank button instead of " ()".
            If dg.Item("UM4", mintCurrrentRow).Value = "" Then
                btnU4.Text = dg.Item("UM4", mintCurrrentRow).Value
            Else
                btnU4.Text = dg.Item("UM4", mintCurrrentRow).Value & " (" & dg.Item("QM4", mintCurrrentRow).Value & ")"
            End If
            txtU4Qty.Text = dg.Item("U4Qty", mintCurrrentRow).Value
            If dg.Item("U4SS", mintCurrrentRow).Value = "Y" Then
                btnU4.Enabled = True
                txtU4Qty.Text = dg.Item("U4Qty", mintCurrrentRow).Value & "-" & dg.Item("U4Price", mintCurrrentRow).Value
            End If
            ' The label shows the unit name of the StdSell number 1 to 4; any other value is shown
            ' as it is.
            Select Case dg.Item("StdSell", mintCurrrentRow).Value
                Case Is = 1
                    lblUM.Text = dg.Item("UM1", mintCurrrentRow).Value
                Case Is = 2
                    lblUM.Text = dg.Item("UM2", mintCurrrentRow).Value
                Case Is = 3
                    lblUM.Text = dg.Item("UM3", mintCurrrentRow).Value
                Case Is = 4
                    lblUM.Text = dg.Item("UM4", mintCurrrentRow).Value
                Case Else
                    lblUM.Text = dg.Item("StdSell", mintCurrrentRow).Value
            End Select
        Catch ex As Exception
            lblSelItem.Text = ""

        End Try
    End Sub

    Private Function PerformUpdateGridWithSub1(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim lintQty As Integer = 0
            Dim lintAdd As Integer = 0
            Dim lintUpdate = 0
            'Get Old Value for QTY
            If dg.Item("Qty", pintRow).Value Is System.DBNull.Value Then Throw New Exception("Quantity can be negative")
            lintQty = CInt(dg.Item("Qty", pintRow).Value)
            ' Quantities of 1 or less are refused, so the result below is never negative: 5
            ' becomes 3, and 2 becomes 0.
            If lintQty <= 1 Then Throw New Exception("Quantity can be negative")
            'Perform calculation
            lintUpdate = lintQty - 2
            dg.Item("Qty", pintRow).Value = lintUpdate
            Debug.Print("Qty=" & dg.CurrentRow.Cells("Qty").Value.ToString)
            ' A result of 0 removes the order line for mstrDefaultUnit; any other value replaces
            ' its quantity.
            If lintUpdate = 0 Then
                DeleteItemLine(dg.Item("ItemNum", pintRow).Value, mstrDefaultUnit)
            Else
                UpdateItemLine(dg.Item("ItemNum", pintRow).Value, mstrDefaultUnit, lintUpdate)
            End If
            dg.Update()
            Try
                Dim dr As DataGridViewRow
                ' Puts the changed row back in view after the change. An index equal to RowCount
                ' wraps to the first row, and any failure here is ignored so the change still
                ' reports success.
                If mintCurrrentRow = dg.RowCount Then
                    dr = dg.Rows(0)
                Else
                    dr = dg.Rows(mintCurrrentRow)
                End If
                dg.CurrentCell = dr.Cells(0)
                dr.Selected = True
                dg.FirstDisplayedCell = dr.Cells("Qty")
            Catch ex As Exception

            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function PerformUpdateUnit(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim lintQty As Integer = 0
            Dim lintUnit As Integer = 0
            Dim lintUpdate = 0
            'Get Old Value for QTY
            If dg.Item("Unit", pintRow).Value Is System.DBNull.Value Then
                lintUnit = 0
            Else
                lintUnit = CInt(dg.Item("Unit", pintRow).Value)
            End If
            If dg.Item("Qty", pintRow).Value Is System.DBNull.Value Then
                lintQty = 0
            Else
                lintQty = CInt(dg.Item("Qty", pintRow).Value)
            End If
            ' A unit can only be changed on a line that already has a quantity.
            If lintQty = 0 Then Throw New Exception("Set quantity before changing the unit")
            If lintUnit = 0 Then lintUnit = dg.Item("StdSell", pintRow).Value
            'Perform calculation
            Dim lstrAvail As String = ""
            Dim lintFound = 0
            ' Builds a comma list of the sellable units in order 1 to 4, e.g. U2SS and U4SS "Y"
            ' give "2,4".
            If dg.Item("U1SS", pintRow).Value = "Y" Then
                If lstrAvail.Trim.Length = 0 Then
                    lstrAvail &= "1"
                Else
                    lstrAvail &= ",1"
                End If
            End If
            If dg.Item("U2SS", pintRow).Value = "Y" Then
                If lstrAvail.Trim.Length = 0 Then
                    lstrAvail &= "2"
                Else
                    lstrAvail &= ",2"
                End If
            End If
            If dg.Item("U3SS", pintRow).Value = "Y" Then
                If lstrAvail.Trim.Length = 0 Then
                    lstrAvail &= "3"
                Else
                    lstrAvail &= ",3"
                End If
            End If
            If dg.Item("U4SS", pintRow).Value = "Y" Then
                If lstrAvail.Trim.Length = 0 Then
                    lstrAvail &= "4"
                Else
                    lstrAvail &= ",4"
                End If
            End If
            ' With no sellable unit the list is one empty string; Val gives 0 and the loop changes
            ' nothing.
            Dim lstrAUnit As String() = lstrAvail.Split(CChar(","))
            Dim lintOld As Integer = 0
            For intloop As Integer = 0 To lstrAUnit.Length - 1
                Try
                    lintOld = Val(lstrAUnit(intloop).Trim)
                Catch ex As Exception

                End Try
                ' Picks the first sellable unit that differs from the current one. With "2,4":
                ' current 2 moves to 4, current 4 moves to 2. The grid cell and the order line are
                ' both changed, then the loop stops.
                If lintOld > 0 And lintOld <> Str(lintUnit) Then
                    lintFound = Val(lstrAUnit(intloop))
                    dg.Item("Unit", pintRow).Value = lintFound
                    UpdateItemUnit(dg.Item("ItemNum", pintRow).Value, lintFound, dg.Item("Qty", pintRow).Value)
                    dg.Update()
                    Exit For
                End If
            Next
            ' Clears any earlier message after a successful or unchanged cycle.
            lblMessage.Text = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every KeyDown handler on the form and keypad buttons routes here, and this method does
    ''' nothing, so key handling happens only in the KeyPress handlers.
    ''' </summary>
    Private Sub ProcessKeyDown(ByVal pKey As Keys)
        'Be able to implement if keyboard support is needed
    End Sub

    Private Sub FrmDEPQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ProcessKeyDown(e.KeyCode)

    End Sub
    Private Sub Btn1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn1.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn2.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn3.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn4.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn5.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn6.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn7.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn8.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn9.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub Btn0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn0.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub BtnEnter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnEnter.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Sub BtnBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown
        ProcessKeyDown(e.KeyCode)
    End Sub

    Private Function ProcessKeyPress(ByVal pChar As Char) As Boolean

        Try
            ' The result becomes e.Handled in the key handlers and is True on every path, so keys
            ' handled here are not passed on to the control.
            Select Case pChar
                Case ChrW(Keys.Return)
                    Return True
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ' strData already includes the new digit, so a sixth digit makes it six long:
                    ' "123456" is cut back to "12345" with a beep. The quantity box is not
                    ' refreshed on this path, but it already shows those five digits.
                    If strData.Length > 5 Then
                        strData = strData.Substring(0, 5)
                        Beep()
                        StrMessage("Quantity cannot be greater than 5 digits.")
                        Return True
                    Else
                        ' Mirrors the accumulated digits into the quantity box; the key itself is
                        ' not added here.
                        txtQty.Text = strData

                    End If
                ' Backspace is consumed without change here; ProcessBack has already shortened
                ' strData.
                Case ChrW(Keys.Back)
                    Return True
                Case Else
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
    Private Sub FrmDEPQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Unlike the keypad button handlers, this does not add the key to strData first, so a
        ' digit typed on the form only re-displays the current strData.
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
    Private Sub Btn1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn1.KeyPress
        ' A key pressed while a keypad button has focus: the digit is stored first and then
        ' checked and displayed.
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)
    End Sub

    Private Sub Btn2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn2.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn3.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn4.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn5.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn6.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn7.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn8.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn9.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btn0.KeyPress
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub BtnEnter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnEnter.KeyPress
        ' Enter adds nothing to strData and ProcessKeyPress only consumes it; the quantity is
        ' written by the Enter button's Click handler.
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub BtnBack_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnBack.KeyPress
        ' Backspace on the focused back button goes through AddKeyToData to ProcessBack, which
        ' drops the last digit.
        AddKeyToData(e.KeyChar)
        e.Handled = ProcessKeyPress(e.KeyChar)

    End Sub

    Private Sub Btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        Try
            ' Each digit button appends its digit, plays the click through the parent of the
            ' current mode, then calls ProcessKeyPress for the length check and display. Its
            ' result is not needed here because there is no key event to mark handled.
            strData &= "1"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("1"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("2"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("3"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("4"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("5"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("6"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("7"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("8"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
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
            ProcessKeyPress("9"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub Btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        Try
            ' Leading zeros are kept in strData, but Val turns "007" into 7 when the quantity is
            ' written.
            strData &= "0"
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound("Click")
            Else
                frmParent.PlaySound("Click")
            End If
            ProcessKeyPress("0"c)
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            ' Errors from ProcessBack are caught inside it, so this Catch only guards the call.
            ProcessBack()
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub ProcessBack()
        Try
            Dim lstrData As String = ""
            lstrData &= "Data:" & strData & vbCrLf
            lblMessage.Text = ""
            ' Only a non-empty buffer is shortened, e.g. "120" becomes "12", with a click sound
            ' and the box updated. An empty buffer only brings the box back in line with strData,
            ' so repeated Backspace on nothing stays silent.
            If strData.Trim.Length > 0 Then
                strData = strData.Substring(0, strData.Length - 1)
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlaySound("Click")
                Else
                    frmParent.PlaySound("Click")
                End If
                ProcessKeyPress(ChrW(Keys.Back))
                txtQty.Text = strData
            Else
                If strData <> txtQty.Text.Trim Then
                    txtQty.Text = strData

                End If
            End If
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub BtnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            ' Writes the keyed quantity for the current row, then drops the cached item object.
            ProcessEnter()
            mobjItem = Nothing
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub ProcessEnter()
        Try
            lblMessage.Text = ""
            Dim lstrUnit As String = ""
            Dim lstrStdSS As String = ""
            Dim lstrData As String = "Qty:" & strData & vbCrLf

            ' The unit comes from the parent's unit choice, not from the row; StdSell is used only
            ' when that choice is not 1 to 4.
            lstrUnit = CStr(mstrDefaultUnit)
            lstrStdSS = dg.Item("StdSell", mintCurrrentRow).Value
            Dim lintOldQty As Integer = 0
            ' Val turns the digits into the new quantity; an empty buffer gives 0.
            Dim lintNewQty As Integer = Val(strData)
            ' The old quantity is read from the chosen unit's cell before the new one is stored,
            ' and that old value decides between adding, updating and deleting. Example: unit "0",
            ' StdSell "2", U2Qty 0 and strData "5" set U2Qty to 5 and add a line for unit "0" with
            ' quantity 5. A DBNull cell makes CInt throw, and the Catch shows the message before
            ' anything is written.
            Select Case lstrUnit
                Case Is = "1"
                    lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                    dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "2"
                    lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                    dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "3"
                    lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                    dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "4"
                    lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                    dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                Case Else
                    Select Case lstrStdSS
                        Case Is = "1"
                            lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                            dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "2"
                            lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                            dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "3"
                            lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                            dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "4"
                            lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                            dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                        Case Else
                            lintOldQty = 0
                    End Select

            End Select
            ' Old 0 and new 0: ask for a quantity and stop, keeping strData. Old 0 and new above
            ' 0: add a line. Old above 0 and new 0: delete it. Otherwise: replace the quantity.
            If lintOldQty = 0 Then
                If lintNewQty = 0 Then
                    StrMessageBox("Enter a quantity before adding this item.")
                    Exit Sub
                Else
                    ' For order type 1 a non-guaranteed-return item only produces a warning; the
                    ' line is still added.
                    If ObjSettings.ObjSelOrder.IntType = 1 And dg.Item("GuReturn", mintCurrrentRow).Value = "N" Then
                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    AddItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            Else
                If lintNewQty = 0 Then
                    DeleteItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit)
                Else
                    UpdateItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            End If
            ' AddItemLine and UpdateItemLine may have rebound the grid through LoadGrid, so the
            ' detail refresh and colouring use whatever row is now at mintCurrrentRow.
            dg.Update()
            RefreshLineDetail()
            ' Colours the item number by SSUQOH: 0 or less gives red, not above the new quantity
            ' gives red with a yellow selection, below 10 gives yellow, and more stock leaves the
            ' earlier colour. Example: 8 on hand with quantity 5 gives yellow, with quantity 8
            ' gives red. Val of text that is not a number gives 0, so such a cell shows red.
            If Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= 0 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Red
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= lintNewQty Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) < 10 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Yellow
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            End If
            ' The buffer is cleared only after a completed write, so the next digits start a new
            ' quantity.
            strData = ""
            blnSSU = True
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub BtnU1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU1.Click
        'Process the unit
        Try
            lblMessage.Text = ""
            Dim lstrUnit As String = ""
            Dim lstrStdSS As String = ""
            Dim lstrData As String = "Qty:" & strData & vbCrLf
            ' Unit 1 is used unless it is the item's StdSell, in which case it becomes "0". The
            ' fallback branch then still writes U1Qty, but the order line is keyed by unit "0".
            ' Example: StdSell "1" gives AddItemLine(item, "0", qty); StdSell "2" gives
            ' AddItemLine(item, "1", qty).
            lstrUnit = CStr(1)
            lstrStdSS = dg.Item("StdSell", mintCurrrentRow).Value
            If lstrStdSS = lstrUnit Then
                lstrUnit = CStr(0)
            End If

            Dim lintOldQty As Integer = 0
            Dim lintNewQty As Integer = Val(strData)
            Select Case lstrUnit
                Case Is = "1"
                    lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                    dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "2"
                    lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                    dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "3"
                    lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                    dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "4"
                    lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                    dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                Case Else
                    Select Case lstrStdSS
                        Case Is = "1"
                            lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                            dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "2"
                            lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                            dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "3"
                            lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                            dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "4"
                            lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                            dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                        Case Else
                            lintOldQty = 0
                    End Select

            End Select
            ' Same add, update or delete choice as ProcessEnter, based on the unit 1 cell's
            ' previous quantity.
            If lintOldQty = 0 Then
                If lintNewQty = 0 Then
                    StrMessageBox("Enter a quantity before adding this item.")
                    Exit Sub
                Else
                    If ObjSettings.ObjSelOrder.IntType = 1 And dg.Item("GuReturn", mintCurrrentRow).Value = "N" Then
                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    AddItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            Else
                If lintNewQty = 0 Then
                    DeleteItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit)
                Else
                    UpdateItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            End If
            ' The rest matches ProcessEnter, except that an exception in this handler is dropped
            ' by the empty Catch instead of being shown.
            dg.Update()
            RefreshLineDetail()
            If Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= 0 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Red
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= lintNewQty Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) < 10 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Yellow
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            End If
            strData = ""
            blnSSU = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnU2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU2.Click
        'Process the unit
        Try
            lblMessage.Text = ""
            Dim lstrUnit As String = ""
            Dim lstrStdSS As String = ""
            Dim lstrData As String = "Qty:" & strData & vbCrLf
            ' Unit 2 follows the same rule: it becomes "0" when StdSell is "2", and a line for
            ' unit "2" is written otherwise.
            lstrUnit = CStr(2)
            lstrStdSS = dg.Item("StdSell", mintCurrrentRow).Value
            If lstrStdSS = lstrUnit Then
                lstrUnit = CStr(0)
            End If

            Dim lintOldQty As Integer = 0
            Dim lintNewQty As Integer = Val(strData)
            Select Case lstrUnit
                Case Is = "1"
                    lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                    dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "2"
                    lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                    dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "3"
                    lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                    dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "4"
                    lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                    dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                Case Else
                    Select Case lstrStdSS
                        Case Is = "1"
                            lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                            dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "2"
                            lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                            dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "3"
                            lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                            dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "4"
                            lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                            dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                        Case Else
                            lintOldQty = 0
                    End Select

            End Select
            If lintOldQty = 0 Then
                If lintNewQty = 0 Then
                    StrMessageBox("Enter a quantity before adding this item.")
                    Exit Sub
                Else
                    If ObjSettings.ObjSelOrder.IntType = 1 And dg.Item("GuReturn", mintCurrrentRow).Value = "N" Then
                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    AddItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            Else
                If lintNewQty = 0 Then
                    DeleteItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit)
                Else
                    UpdateItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            End If
            dg.Update()
            RefreshLineDetail()
            If Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= 0 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Red
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= lintNewQty Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) < 10 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Yellow
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            End If
            strData = ""
            blnSSU = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnU3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU3.Click
        ' Units 3 and 4 share one routine that takes the unit number.
        ProcessUnitButton(3)
    End Sub

    Private Sub BtnU4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU4.Click
        ProcessUnitButton(4)
    End Sub

    ''' <summary>
    ''' The unit buttons U3 and U4: the keyed quantity goes to that unit's line (the item's standard
    ''' selling unit is stored as unit 0).
    ''' </summary>
    Private Sub ProcessUnitButton(ByVal pintUnit As Integer)
        'Process the unit
        Try
            lblMessage.Text = ""
            Dim lstrUnit As String = ""
            Dim lstrStdSS As String = ""
            Dim lstrData As String = "Qty:" & strData & vbCrLf
            lstrUnit = CStr(pintUnit)
            lstrStdSS = dg.Item("StdSell", mintCurrrentRow).Value
            ' For example, StdSell "3" and button 3 give unit "0", which reaches the StdSell
            ' branch below and writes U3Qty.
            If lstrStdSS = lstrUnit Then
                lstrUnit = CStr(0)
            End If

            Dim lintOldQty As Integer = 0
            ' An empty buffer gives 0; with no previous quantity this prompts for a quantity and
            ' leaves the order unchanged.
            Dim lintNewQty As Integer = Val(strData)
            Select Case lstrUnit
                Case Is = "1"
                    lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                    dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "2"
                    lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                    dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "3"
                    lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                    dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                Case Is = "4"
                    lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                    dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                Case Else
                    Select Case lstrStdSS
                        Case Is = "1"
                            lintOldQty = CInt(dg.Item("U1Qty", mintCurrrentRow).Value)
                            dg.Item("U1Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "2"
                            lintOldQty = CInt(dg.Item("U2Qty", mintCurrrentRow).Value)
                            dg.Item("U2Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "3"
                            lintOldQty = CInt(dg.Item("U3Qty", mintCurrrentRow).Value)
                            dg.Item("U3Qty", mintCurrrentRow).Value = lintNewQty
                        Case Is = "4"
                            lintOldQty = CInt(dg.Item("U4Qty", mintCurrrentRow).Value)
                            dg.Item("U4Qty", mintCurrrentRow).Value = lintNewQty
                        Case Else
                            lintOldQty = 0
                    End Select

            End Select
            If lintOldQty = 0 Then
                If lintNewQty = 0 Then
                    StrMessageBox("Enter a quantity before adding this item.")
                    Exit Sub
                Else
                    If ObjSettings.ObjSelOrder.IntType = 1 And dg.Item("GuReturn", mintCurrrentRow).Value = "N" Then
                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    AddItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            Else
                ' A keyed 0 on a unit that already has a quantity removes that line.
                If lintNewQty = 0 Then
                    DeleteItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit)
                Else
                    UpdateItemLine(dg.Item("ItemNum", mintCurrrentRow).Value, lstrUnit, lintNewQty)
                End If
            End If
            dg.Update()
            RefreshLineDetail()
            If Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= 0 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Red
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) <= lintNewQty Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            ElseIf Val(dg.Item("SSUQOH", mintCurrrentRow).Value) < 10 Then
                dg.Item("ItemNum", mintCurrrentRow).Style.BackColor = Color.Yellow
                dg.Item("ItemNum", mintCurrrentRow).Style.SelectionBackColor = Color.Yellow
            End If
            strData = ""
            blnSSU = True
        Catch ex As Exception

        End Try
    End Sub

    Private Function PerformUpdateGridWithAddQty(ByVal pintRow As Integer, ByVal pintCol As Integer, ByVal pintQty As Integer) As Boolean
        Try
            Dim lintQty As Integer = 0
            Dim lintAdd As Integer = 0
            Dim lintUpdate = 0

            'Get Old Value for QTY
            If dg.Item("Qty", pintRow).Value Is System.DBNull.Value Then
                ' A missing quantity counts as 0, so the first addition creates a new order line.
                lintQty = 0
            Else
                lintQty = CInt(dg.Item("Qty", pintRow).Value)
            End If
            'Perform calculation
            lintUpdate = lintQty + pintQty
            dg.Item("Qty", pintRow).Value = lintUpdate
            Debug.Print("Qty=" & dg.CurrentRow.Cells("Qty").Value.ToString)
            ' The old grid quantity decides between adding and replacing; the same
            ' guaranteed-return warning applies to new lines.
            If lintQty = 0 Then
                If ObjSettings.ObjSelOrder.IntType = 1 And dg.Item("GuReturn", pintRow).Value = "N" Then
                    MsgBox("This item is not a guaranteed return item.")
                End If
                AddItemLine(dg.Item("ItemNum", pintRow).Value, mstrDefaultUnit, lintUpdate)

            Else
                UpdateItemLine(dg.Item("ItemNum", pintRow).Value, mstrDefaultUnit, lintUpdate)
            End If
            dg.Update()
            ' Same stock colouring as ProcessEnter, compared against the new total.
            If Val(dg.Item("SSUQOH", pintRow).Value) <= 0 Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Red
            ElseIf Val(dg.Item("SSUQOH", pintRow).Value) <= lintUpdate Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
            ElseIf Val(dg.Item("SSUQOH", pintRow).Value) < 10 Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Yellow
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
            End If
            'Focus the selection on the row that has been changed
            Try
                Dim dr As DataGridViewRow
                ' An index equal to RowCount wraps to the first row; any failure while reselecting
                ' is ignored.
                If mintCurrrentRow = dg.RowCount Then
                    dr = dg.Rows(0)
                Else
                    dr = dg.Rows(mintCurrrentRow)
                End If
                dg.CurrentCell = dr.Cells(0)
                dr.Selected = True
                dg.FirstDisplayedCell = dr.Cells("Qty")
            Catch ex As Exception

            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Sub AddItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            Dim lstrMessage As String = ""
            ' pstrItemNo is passed ByRef, so an accepted substitute replaces the item number used
            ' in the AddItem call below. A refusal or a No answer carries its reason out in
            ' lstrMessage.
            If CanItemBeOrdered(pstrItemNo, lstrMessage) = False Then
                Throw New Exception(lstrMessage)
            Else
                ' The keyed quantity arrives as a string and CInt converts it; text that is not a
                ' number throws into the Catch.
                If ObjSettings.ObjSelOrder.ObjLines.AddItem(pstrItemNo, CInt(pstrQty), pstrUnit) = False Then
                    Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
                Else
                    ' Reloads this grid first, then the parent: sound, its grid, then prices.
                    LoadGrid()
                    If ObjSettings.BlnOrdEntryV2 Then
                        frmParent2.PlaySound("Enter")
                        frmParent2.RefreshGridNew()
                        frmParent2.UpdatePrices()
                    Else
                        frmParent.PlaySound("Enter")
                        frmParent.RefreshGridNew()
                        frmParent.UpdatePrices()

                    End If
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False with the reason in pstrMessage when the item may not be added. Mode index 0
    ''' only asks for confirmation; every other mode refuses outright. Book exclude is checked
    ''' before retail book exclude and only one of the two applies. Authorisation is checked in
    ''' every mode. A Yes to an inactive item's substitute puts the substitute's number in pstrItemNo.
    ''' </summary>
    Private Function CanItemBeOrdered(ByRef pstrItemNo As String, ByRef pstrMessage As String) As Boolean
        Try
            ' Each call loads the item's flags fresh instead of using the grid row.
            Dim lobjItem As New ClsSQLItem
            lobjItem.LoadItem(pstrItemNo)
            ' Every No answer or refusal throws, and the Catch copies the exception text into
            ' pstrMessage, so the caller gets the reason, not the question.
            If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteSalesman Then
                If lobjItem.StrBkExclude = "Y" Then
                    pstrMessage = "Are you sure you want to order this BOOK EXCLUDE item?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Book Exclude Item") = vbNo Then
                        Throw New Exception("Book exclude item has not been added.")
                    End If
                ElseIf lobjItem.StrRtlBkExclude = "Y" Then
                    pstrMessage = "Are you sure you want to order this RETAIL BOOK EXCLUDE item?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Retail Book Exclude Item") = vbNo Then
                        Throw New Exception("Retail book exclude item has not been added.")
                    End If
                End If

                If lobjItem.StrAuthReq = "Y" Then
                    pstrMessage = "Are you sure you want to order this AUTHORIZED item?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Authorization Required") = vbNo Then
                        Throw New Exception("Authorized item has not been added.")
                    End If
                End If
            Else
                If lobjItem.StrBkExclude = "Y" Then
                    pstrMessage = "Book exclude item can't be ordered."
                    ' The refusal is shown here in a message box, and AddItemLine shows the same
                    ' text again in the label.
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Book Exclude Item")
                    Throw New Exception(pstrMessage)

                ElseIf lobjItem.StrRtlBkExclude = "Y" Then
                    pstrMessage = "Retail book exclude item can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Retail Book Exclude Item")
                    Throw New Exception(pstrMessage)
                End If
                If lobjItem.StrAuthReq = "Y" Then
                    pstrMessage = "This is an authorized item and can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Retail Book Exclude Item")
                    Throw New Exception(pstrMessage)
                End If
            End If

            If lobjItem.StrStatus = ("D") Or lobjItem.StrStatus = ("I") Then
                ' Val of a blank or non-numeric substitute number gives 0, which counts as no
                ' substitute.
                If Val(lobjItem.StrSubItem.Trim) > 0 Then 'If Ordered Item is Inactive and if substitute items is in  the list !!
                    pstrMessage = "This item is inactive, would you like to order it's substitute?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Substitute Item") = vbNo Then
                        'No added Substitute Item
                        Throw New Exception("Substitute item has not been added.")
                    End If
                    ' The substitute's number leaves through the ByRef parameter; the flags
                    ' checked above belong to the original item.
                    pstrItemNo = lobjItem.StrSubItem.Trim
                Else 'If substitute items is not in the list !!
                    pstrMessage = "This is an inactive item and can't be ordered."
                    MsgBox(pstrMessage, MsgBoxStyle.Exclamation, "Inactive Item")
                    Throw New Exception(pstrMessage)
                End If
            End If
            ' A clear message with a True result means the item may be added.
            pstrMessage = ""
            Return True
        Catch ex As Exception
            pstrMessage = ex.Message
            Return False
        End Try
    End Function

    Private Sub UpdateItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            ' ReplaceQty sets the line's quantity to the given total; it does not add to it.
            If ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pstrItemNo, CInt(pstrQty), pstrUnit) = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            Else
                ' The grid is reloaded before the parent refreshes, so both show the new quantity.
                LoadGrid()
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlaySound("QtyUpdated")
                    frmParent2.RefreshGridNew()
                    frmParent2.UpdatePrices()
                Else
                    frmParent.PlaySound("QtyUpdated")
                    frmParent.RefreshGridNew()
                    frmParent.UpdatePrices()
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub UpdateItemUnit(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            ' Changes the unit of an existing line. This grid is not reloaded here because
            ' PerformUpdateUnit has already written the new unit into the row.
            If ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(pstrItemNo, CInt(pstrQty), pstrUnit) = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            Else
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlaySound("Enter")
                    frmParent2.RefreshGridNew()
                    frmParent2.UpdatePrices()
                Else
                    frmParent.PlaySound("Enter")
                    frmParent.RefreshGridNew()
                    frmParent.UpdatePrices()
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub DeleteItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String)
        Try
            ' Removes the line for this item and unit. The caller has already written 0 into the
            ' grid cell, so this grid is not reloaded.
            If ObjSettings.ObjSelOrder.ObjLines.DeleteItem(pstrItemNo, pstrUnit) = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            Else
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.PlaySound("Deleted")
                    frmParent2.RefreshGridNew()
                    frmParent2.UpdatePrices()
                Else
                    frmParent.PlaySound("Deleted")
                    frmParent.RefreshGridNew()
                    frmParent.UpdatePrices()

                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function SaveSettings() As Boolean
        Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' CleanUp runs before the reference is dropped; if it throws, the form stays open and
            ' shows the error.
            mobjItemSearch.CleanUp()
            mobjItemSearch = Nothing

            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            'Get the location of the installation of folder
            Dim lstrSource As String = ObjSettings.StrInstallPath & "DEPHelp\" & "DEPItemSearch.pdf"
            Dim lstrFilePath As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-ItemSearch.pdf")
            Try
                System.Diagnostics.Process.Start(lstrFilePath)
            Catch ex As Exception
                mstrError = ex.Message
                ' The install-path copy is opened only if it exists; otherwise the user is told
                ' the help file is missing.
                If System.IO.File.Exists(lstrSource) Then
                    System.Diagnostics.Process.Start(lstrSource)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try
        Catch ex As Exception
            ' Resets the form cursor and shows the error in red.
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.MouseHover
        Try
            StrMessage("Click to display help in PDF format.  Adobe reader will be needed to view the help file.")
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub

    Private Sub BtnHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.MouseLeave
        Try
            lblMessage.Text = ""
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub

    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        ' Colour 0 shows the text in black, or clears the label when the text is blank. Any
        ' positive colour shows red text with an "Error : " prefix, e.g. StrMessage("x", 1) shows
        ' "Error : x". A blank error keeps the old text but still turns it red.
        Dim lcolBlack, lcolRed As Color : lcolBlack = Color.Black
        If pintColor > 0 Then
            lcolRed = Color.Red
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = pstrMessage
            Else
                lblMessage.Text = ""
            End If
        End If
        lblMessage.ForeColor = If(pintColor > 0, lcolRed, lcolBlack)

    End Sub

    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        ' Blank messages are ignored. Otherwise the text goes to the label and a message box
        ' titled with gstrAppName; the label colour is left as it was.
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")

        End If
    End Sub

    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            ' SystemEvents.DisplaySettingsChanged is a process-wide static event, so the handler
            ' stays attached, and keeps the form referenced, until it is removed.
            If ObjSettings.BlnScreenRotate Then
                AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub DetectScreenRotation(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Reports the orientation held in gobjSettings and reads the primary screen's bounds.
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation)
            ' Examine the new display settings, take action.
            Dim newBounds As Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub Dg_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub

    Private Sub Dg_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dg.RowPostPaint
        Try
            ' Rows at index RowCount - 1 and above are skipped, e.g. with 5 rows only indexes 0 to
            ' 3 are coloured.
            If e.RowIndex >= dg.RowCount - 1 Then Exit Sub

            Dim dr As DataGridViewRow = dg.Rows(e.RowIndex)
            ' A row turns YellowGreen when any unit other than its StdSell unit is sellable, and
            ' white otherwise. Example: StdSell "1" with U3SS "Y" gives YellowGreen. A missing
            ' column or an empty cell throws and is ignored, leaving the row's colour unchanged.
            Select Case dr.Cells("StdSell").Value.ToString()
                Case Is = "1"
                    If dr.Cells("U2SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U3SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U4SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    Else
                        dr.DefaultCellStyle.BackColor = Color.White
                    End If
                Case Is = "2"
                    If dr.Cells("U1SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U3SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U4SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    Else
                        dr.DefaultCellStyle.BackColor = Color.White
                    End If
                Case Is = "3"
                    If dr.Cells("U1SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U2SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U4SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    Else
                        dr.DefaultCellStyle.BackColor = Color.White
                    End If
                Case Is = "4"
                    If dr.Cells("U1SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U2SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    ElseIf dr.Cells("U3SS").Value.ToString = "Y" Then
                        dr.DefaultCellStyle.BackColor = Color.YellowGreen
                    Else
                        dr.DefaultCellStyle.BackColor = Color.White
                    End If
                Case Else
                    dr.DefaultCellStyle.BackColor = Color.White
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChkBH_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBH.CheckedChanged
        Try
            ' Clearing the selection on each toggle keeps a heading from an earlier search out of
            ' the next filter. The combo can be used only while the box is checked, although
            ' StrFilter reads its text either way.
            CboBH.SelectedIndex = -1
            CboBH.Enabled = ChkBH.Checked
        Catch ex As Exception

        End Try
    End Sub
End Class
