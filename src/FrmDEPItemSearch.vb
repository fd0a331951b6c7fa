' Lets the user search items for the selected order and change the order's quantities straight
' from the result grid. A filter built from the item#, description, status and scancode boxes goes
' to ClsDEPItemSearch, and the table it returns is bound to the grid and re-sorted; Enter in a box
' or the Find button runs the search. Clicking a Qty cell adds one, double-clicking lowers it, and
' clicking a Unit cell moves the line to another sell unit. Each change goes to
' ObjSettings.ObjSelOrder.ObjLines, and the parent form then refreshes its grid and prices.
' mdicLineUnit remembers which lines left the default unit, so later updates and deletes address
' the right line.
Imports System.ComponentModel
Imports Microsoft.Win32

Public Class FrmDEPItemSearch
    ''' <summary>
    ''' Parent order-edit form. Load reads its unit combo and filter text, and each order change
    ''' calls back into it to play a sound, refresh its grid and recompute prices.
    ''' </summary>
    Public frmParent As frmDEPOrderEdit

    ''' <summary>
    ''' Search source that supplies the grid's table; it is created on first load and released by
    ''' Cancel.
    ''' </summary>
    Private mobjItemSearch As ClsDEPItemSearch

    Private mstrDefaultUnit As String = "0"
    ' The unit the Unit column moved each item's order line to; other lines are in the default unit.
    Private mdicLineUnit As New Dictionary(Of String, String)
    ''' <summary>
    ''' Last filter expression built by StrFilter; Load seeds it from the parent's filter before
    ''' LoadGrid rebuilds it from the text boxes.
    ''' </summary>
    Private mstrFilterBy As String = ""
    ''' <summary>
    ''' Column that LoadGrid sorts by after each rebind; header clicks change only the direction
    ''' flag below.
    ''' </summary>
    Private mstrSortBy As String = "Item"
    Private mblnSortDesc As Boolean = False
    ''' <summary>
    ''' Last error message; Find, LoadGrid and the line helpers set it so callers can show it with
    ''' StrMessage.
    ''' </summary>
    Private mstrError As String = ""
    Private mstrSearchData As String = ""

    ''' <summary>
    ''' Grid row of the last Qty or Unit click, used to reselect that row after the grid is rebound;
    ''' a header click resets it to 0.
    ''' </summary>
    Private mintCurrrentRow As Integer = 0

    Private Sub FrmDEPItemSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            StrMessage(".")
            If mobjItemSearch Is Nothing Then
                mobjItemSearch = New ClsDEPItemSearch
            End If

            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer
            ' The parent's unit combo index is kept as text and used as the unit for every add from
            ' this screen, and for updates and deletes of lines the Unit column has not moved.
            ' frmParent must be set before the form loads.
            mstrDefaultUnit = frmParent.cboUnit.SelectedIndex
            mstrFilterBy = frmParent.mstrFilterBy
            txtItem.Text = frmParent.mstrFilterBy
            ' LoadGrid reports failure only through its return value and mstrError, so an empty
            ' parent filter leaves the grid unbound here and shows no message.
            LoadGrid()

            Me.Location = New Point(20, 20)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the current text boxes: it builds the filter, binds the table from
    ''' DtHistory, sets which columns show, aligns the numeric ones and reapplies the sort. It
    ''' returns False with mstrError set if the filter is empty or a step fails, and shows no
    ''' message itself. It also runs again after each add or quantity update.
    ''' </summary>
    Private Function LoadGrid() As Boolean
        Try
            mstrFilterBy = StrFilter()
            If mstrFilterBy.Trim = "" Then
                Throw New Exception("Restrict the search by entering a partial description, item# or scancode.")
            End If

            ' The same sort settings go to the search source and are applied again on the grid
            ' below.
            dg.DataSource = mobjItemSearch.DtHistory(mstrFilterBy, mstrSortBy, mblnSortDesc)

            dg.AutoResizeColumns()

            ' Column visibility is set on a best-effort basis. A missing column throws, and the
            ' remaining settings in this block are skipped without a message; the alignment lines
            ' after the block still run.
            Try
                With dg
                    .Columns("Qty").Visible = True
                    .Columns("Unit").Visible = True
                    .Columns("ItemNum").Visible = True
                    .Columns("Item").Visible = True
                    .Columns("SSPrice").Visible = True
                    .Columns("Retail").Visible = True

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
                    .Columns("RtlPak").Visible = True
                    .Columns("GuReturn").Visible = False
                    .Columns("SubItem").Visible = False
                    .Columns("Status").Visible = False
                    .Columns("StdSell").Visible = False
                    .Columns("SSUQOH").Visible = True
                    .Columns("CatNum").Visible = False
                    .Columns("SCNum").Visible = False
                    .Columns("PCNum").Visible = False
                    .Columns("Brand").Visible = False
                    .Columns("PHNum").Visible = False
                End With
            Catch ex As Exception

            End Try

            dg.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns("SSPrice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("SSUQOH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Qty is edited by clicks, so its header is not used for sorting.
            dg.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable

            ' Reapplies the stored direction to the mstrSortBy column; an earlier header click set
            ' mblnSortDesc.
            If mblnSortDesc Then
                dg.Sort(dg.Columns(mstrSortBy), ListSortDirection.Descending)
            Else
                dg.Sort(dg.Columns(mstrSortBy), ListSortDirection.Ascending)
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns the four search boxes into one filter expression, joining each non-empty box with AND.
    ''' Text is trimmed, made upper case and has single quotes doubled so it stays inside the quoted
    ''' literal. With Contains unchecked, item# 123 gives ItemNum like '123%'. With Contains checked
    ''' and description bolt added, it gives ItemNum like '%123%' AND Item like '%BOLT%'. All boxes
    ''' empty returns an empty string, which LoadGrid rejects.
    ''' </summary>
    Private Function StrFilter() As String
        Try
            Dim strCriteria As String = ""
            Dim strFilterText As String = ""

            strCriteria = txtItemNo.Text.Trim
            If strCriteria.Length > 0 Then
                strCriteria = strCriteria.ToUpper.Replace("'", "''")
                ' For the first box strFilterText is still empty, so no AND is added; the same
                ' check guards each later box.
                If strFilterText.Trim().Length > 0 Then strFilterText += " AND "
                If chkContains.Checked Then
                    strFilterText += "ItemNum like " & "'" & "" & "%" & strCriteria & "%" & "'" & " "
                Else
                    strFilterText += "ItemNum like " & "'" & "" & strCriteria & "%" & "'" & " "
                End If

            End If

            strCriteria = txtItem.Text.Trim
            If strCriteria.Length > 0 Then
                strCriteria = strCriteria.ToUpper.Replace("'", "''")
                If strFilterText.Trim().Length > 0 Then strFilterText += " AND "
                If chkContains.Checked Then
                    strFilterText += "Item like " & "'" & "" & "%" & strCriteria & "%" & "'" & " "
                Else
                    strFilterText += "Item like " & "'" & "" & strCriteria & "%" & "'" & " "
                End If

            End If

            strCriteria = txtStatus.Text.Trim
            If strCriteria.Length > 0 Then
                strCriteria = strCriteria.ToUpper.Replace("'", "''")
                If strFilterText.Trim().Length > 0 Then strFilterText += " AND "
                ' Status must match exactly, with no wildcards, and the Contains checkbox does not
                ' affect it.
                strFilterText += "Status = " & "'" & "" & strCriteria & "" & "'" & " "
            End If

            strCriteria = txtUPC.Text.Trim
            If strCriteria.Length > 0 Then
                strCriteria = strCriteria.ToUpper.Replace("'", "''")
                If strFilterText.Trim().Length > 0 Then strFilterText += " AND "
                ' A scancode can sit in any of four UPC columns, so it is matched as a substring
                ' of each. The four tests are grouped in parentheses so the OR does not bind to
                ' the earlier AND terms.
                strFilterText += "( UPC1 like " & "'" & "" & "%" & strCriteria & "%" & "'" & " "
                strFilterText += " OR UPC2 like " & "'" & "" & "%" & strCriteria & "%" & "'" & " "
                strFilterText += " OR UPC3 like " & "'" & "" & "%" & strCriteria & "%" & "'" & " "
                strFilterText += " OR UPC4 like " & "'" & "" & "%" & strCriteria & "%" & "'" & " )"
            End If

            Return strFilterText
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Enter in the description box runs the same search as the Find button.
    ''' </summary>
    Private Sub TxtItem_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItem.KeyDown
        Try
            Dim strInput As String = txtItem.Text.Trim()

            Select Case e.KeyCode
                Case Keys.Enter
                    If Not Find() Then
                        StrMessage(mstrError, 1)
                    End If
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Swallows the Enter character after KeyDown has run the search, so it is not typed into the
    ''' box; all other characters pass through.
    ''' </summary>
    Private Sub TxtItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtItem.KeyPress
        Try
            Dim strInput As String = txtItemNo.Text.Trim()

            Select Case e.KeyChar
                Case Chr(8) '"BACKSPACE"
                Case Chr(13)
                    e.Handled = True
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtItemNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItemNo.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If Not Find() Then
                        StrMessage(mstrError, 1)
                    End If
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Allows only digits and Backspace, up to 6 digits. The length test uses the text before the
    ''' key, so a seventh digit is refused even when part of the text is selected for replacement.
    ''' </summary>
    Private Sub TxtItemNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtItemNo.KeyPress
        Try
            Dim strInput As String = txtItemNo.Text.Trim()
            Dim strFieldName As String = "Item#"
            Dim intFieldLength As Integer = 6

            Select Case e.KeyChar
                Case Chr(13)
                    e.Handled = True
                Case "0"c To "9"c
                    If strInput.Length >= intFieldLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName & " cannot be greater than " & intFieldLength.ToString & " digits.")
                    End If
                Case Chr(8) '"BACKSPACE"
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

    Private Sub TxtStatus_KeyDown(sender As Object, e As KeyEventArgs) Handles txtStatus.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If Not Find() Then
                        StrMessage(mstrError, 1)
                    End If
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts one status letter, A, D or I, or a space; lower-case letters are turned into upper
    ''' case. A second character is refused, Backspace passes, and any other key beeps with a hint.
    ''' </summary>
    Private Sub TxtStatus_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStatus.KeyPress
        Try
            Dim strInput As String = txtStatus.Text.Trim()
            Dim strFieldName As String = "Status"
            Dim intFieldLength As Integer = 1
            Dim strErrChar As String = ""

            Select Case e.KeyChar
                Case Chr(13)
                    e.Handled = True
                Case " "c, "a"c, "d"c, "i"c
                    strErrChar = e.KeyChar
                    ' Assigning the upper-case string to the Char KeyChar keeps its first
                    ' character, so a becomes A before it reaches the box.
                    e.KeyChar = strErrChar.ToUpper
                    If strInput.Length >= intFieldLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName & " cannot be greater than " & intFieldLength.ToString & " character.")
                    End If
                Case "A"c, "D"c, "I"c
                    If strInput.Length >= intFieldLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName & " cannot be greater than " & intFieldLength.ToString & " character.")
                    End If
                Case Chr(8) '"BACKSPACE"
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

    Private Sub Txtupc_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUPC.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If Not Find() Then
                        StrMessage(mstrError, 1)
                    End If
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the item# box, but a scancode may have up to 15 digits.
    ''' </summary>
    Private Sub Txtupc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUPC.KeyPress
        Try
            Dim strInput As String = txtUPC.Text.Trim()
            Dim strFieldName As String = "UPC#"
            Dim intFieldLength As Integer = 15

            Select Case e.KeyChar
                Case Chr(13)
                    e.Handled = True
                Case "0"c To "9"c
                    If strInput.Length >= intFieldLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName & " cannot be greater than " & intFieldLength.ToString & " digits.")
                    End If
                Case Chr(8) '"BACKSPACE"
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


    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            If Not Find() Then
                Throw New Exception(mstrError)
            End If
        Catch ex As Exception
            btnFind.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a search from the text boxes. At least one of description, item# or scancode must be
    ''' filled; status alone is not accepted. On success it clears those three boxes and leaves
    ''' status as it was. On failure it shows the error and returns False with mstrError set.
    ''' </summary>
    Private Function Find() As Boolean
        Try
            mstrError = ""
            ' Shows the usage hint first; a later error replaces it.
            StrMessage("Enter search criteria and click Find.  Click in QTY column to increase the quantity. Double-Click in QTY column to decrease quanity.")
            If txtItem.Text.Trim = "" AndAlso txtItemNo.Text.Trim = "" AndAlso txtUPC.Text.Trim = "" Then
                Throw New Exception("Restrict the search by entering a partial description, item# or scancode.")
            End If
            btnFind.Cursor = Cursors.WaitCursor
            If Not LoadGrid() Then
                Throw New Exception(mstrError)
            End If
            ' The boxes are cleared only after LoadGrid has built and used the filter from them.
            txtItem.Text = ""
            txtItemNo.Text = ""
            txtUPC.Text = ""
            btnFind.Cursor = Cursors.Arrow
            Return True
        Catch ex As Exception
            btnFind.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Handles single clicks. A header click only records the sort direction for the next LoadGrid
    ''' and resets the remembered row. A body click in Qty adds one to the order, and a body click
    ''' in Unit changes the sell unit; other columns do nothing.
    ''' </summary>
    Private Sub Dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellClick
        If e.ColumnIndex < 0 Then Exit Sub
        Dim strColname As String = dg.Columns(e.ColumnIndex).Name

        If e.RowIndex < 0 Then
            mblnSortDesc = False
            ' If the grid is not currently sorted descending the flag becomes True; otherwise it
            ' stays False.
            If dg.SortOrder <> SortOrder.Descending Then mblnSortDesc = True
            mintCurrrentRow = 0
            Exit Sub
        End If

        Try
            If strColname.ToUpper <> "QTY" And strColname.ToUpper <> "UNIT" Then
                Exit Sub
            End If

            If e.RowIndex >= 0 Then
                mintCurrrentRow = e.RowIndex
                If strColname.ToUpper = "QTY" Then
                    If Not PerformUpdateGridWithAdd1(e.RowIndex, e.ColumnIndex) Then
                    End If
                Else
                    PerformUpdateUnit(e.RowIndex, e.ColumnIndex)
                End If

            End If
        Catch ex As Exception
            StrMessage("Could not open detail.")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicks in Qty lower the quantity; header cells are ignored.
    ''' </summary>
    Private Sub Dg_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        If e.ColumnIndex < 0 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        Try
            If dg.Columns(e.ColumnIndex).Name.ToUpper <> "QTY" Then Exit Sub

            If e.RowIndex >= 0 Then
                PerformUpdateGridWithSub1(e.RowIndex, e.ColumnIndex)
            End If
        Catch ex As Exception
            StrMessage("Could not open detail.")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one to the row's quantity. A row going from 0 or empty to 1 creates a new order line in
    ''' the default unit. A higher quantity replaces the existing line's quantity in the unit that
    ''' LineUnit gives. The Item# cell is then colored by stock, and the remembered row is selected
    ''' again.
    ''' </summary>
    Private Function PerformUpdateGridWithAdd1(pintRow As Integer, pintCol As Integer) As Boolean
        Try
            Dim intQty As Integer = 0
            Dim intNewQty As Integer = 0

            If dg.Item("Qty", pintRow).Value Is DBNull.Value Then
                intQty = 0
            Else
                intQty = dg.Item("Qty", pintRow).Value
            End If

            intNewQty = intQty + 1

            dg.Item("Qty", pintRow).Value = intNewQty

            ' Only the first add warns about a non-guaranteed-return item on an order of type 1,
            ' and the item is still added.
            If intQty = 0 Then
                If ObjSettings.ObjSelOrder.IntType = 1 And dg.Item("GuReturn", pintRow).Value = "N" Then
                    MsgBox("This item is not a guaranteed return item.")
                End If
                AddItemLine(dg.Item("ItemNum", pintRow).Value, mstrDefaultUnit, intNewQty)
            Else
                UpdateItemLine(dg.Item("ItemNum", pintRow).Value, LineUnit(dg.Item("ItemNum", pintRow).Value), intNewQty)
            End If

            ' When the order call succeeded, AddItemLine or UpdateItemLine has already re-run
            ' LoadGrid, so the coloring below reads the rebound grid at the same row index.
            dg.Update()

            ' Colors the Item# cell by comparing SSUQOH with the new quantity. Stock of 0 or less
            ' is red; stock at or below the quantity is red with a yellow selection; otherwise
            ' stock under 10 is yellow. With stock 5, a new quantity of 5 gives red and a quantity
            ' of 2 gives yellow; stock 20 leaves the colors unchanged.
            If Val(dg.Item("SSUQOH", pintRow).Value) <= 0 Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Red
            Else
                If Val(dg.Item("SSUQOH", pintRow).Value) <= intNewQty Then
                    dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                    dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
                Else
                    If Val(dg.Item("SSUQOH", pintRow).Value) < 10 Then
                        dg.Item("ItemNum", pintRow).Style.BackColor = Color.Yellow
                        dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
                    End If
                End If
            End If

            ' The grid has been rebound, so the clicked row is selected and scrolled into view
            ' again. A remembered row equal to RowCount falls back to row 0. Any failure here is
            ' ignored, and the quantity change still returns True.
            Try
                Dim objSelRow As DataGridViewRow

                If mintCurrrentRow = dg.RowCount Then
                    objSelRow = dg.Rows(0)
                Else
                    objSelRow = dg.Rows(mintCurrrentRow)
                End If

                dg.CurrentCell = objSelRow.Cells(0)
                objSelRow.Selected = True
                dg.FirstDisplayedCell = objSelRow.Cells("Qty")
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
    ''' Lowers the shown quantity by two and sends the result to the order, in the unit that
    ''' LineUnit gives. A result of 0 deletes the line, and any other result replaces its quantity.
    ''' An empty quantity, or one of 1 or less, is refused, so the result never goes below 0: 3
    ''' becomes 1, and 2 becomes 0, which deletes the line.
    ''' </summary>
    Private Function PerformUpdateGridWithSub1(pintRow As Integer, pintCol As Integer) As Boolean
        Try
            Dim intQty As Integer = 0
            Dim intNewQty As Integer = 0

            If dg.Item("Qty", pintRow).Value Is DBNull.Value Then
                Throw New Exception("Quantity can be negative")
            Else
                intQty = dg.Item("Qty", pintRow).Value
            End If

            If intQty <= 1 Then
                Throw New Exception("Quantity can be negative")
            End If

            intNewQty = intQty - 2

            dg.Item("Qty", pintRow).Value = intNewQty
            ' Deleting does not re-run LoadGrid, so the row keeps the 0 just written.
            If intNewQty = 0 Then
                DeleteItemLine(dg.Item("ItemNum", pintRow).Value, LineUnit(dg.Item("ItemNum", pintRow).Value))
            Else
                UpdateItemLine(dg.Item("ItemNum", pintRow).Value, LineUnit(dg.Item("ItemNum", pintRow).Value), intNewQty)
            End If

            dg.Update()

            Try
                Dim objSelRow As DataGridViewRow

                If mintCurrrentRow = dg.RowCount Then
                    objSelRow = dg.Rows(0)
                Else
                    objSelRow = dg.Rows(mintCurrrentRow)
                End If

                dg.CurrentCell = objSelRow.Cells(0)
                objSelRow.Selected = True
                dg.FirstDisplayedCell = objSelRow.Cells("Qty")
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
    ''' Moves an ordered item to another sell unit. The units flagged Y in U1SS to U4SS are
    ''' collected into a comma list. The first one that differs from the current unit (StdSell when
    ''' the Unit cell is empty or 0) becomes the new unit; it is written to the cell and sent to the
    ''' order. With units 1 and 3 flagged, a line in unit 1 moves to 3, and another click moves it
    ''' back to 1. A row with no quantity is refused.
    ''' </summary>
    Private Function PerformUpdateUnit(pintRow As Integer, pintCol As Integer) As Boolean
        Try

            Dim intUnit As Integer = 0
            Dim intQty As Integer = 0
            Dim intSellUnit As Integer = 0

            If dg.Item("Unit", pintRow).Value Is DBNull.Value Then
                intUnit = 0
            Else
                intUnit = dg.Item("Unit", pintRow).Value
            End If

            If dg.Item("Qty", pintRow).Value Is DBNull.Value Then
                intQty = 0
            Else
                intQty = dg.Item("Qty", pintRow).Value
            End If

            If intQty = 0 Then
                Throw New Exception("Set quantity before changing the unit")
            End If

            If intUnit = 0 Then
                intUnit = dg.Item("StdSell", pintRow).Value
            End If

            Dim strSSU As String = ""
            If dg.Item("U1SS", pintRow).Value = "Y" Then
                If strSSU.Trim.Length = 0 Then
                    strSSU += "1"
                Else
                    strSSU += ",1"
                End If
            End If

            If dg.Item("U2SS", pintRow).Value = "Y" Then
                If strSSU.Trim.Length = 0 Then
                    strSSU += "2"
                Else
                    strSSU += ",2"
                End If
            End If

            If dg.Item("U3SS", pintRow).Value = "Y" Then
                If strSSU.Trim.Length = 0 Then
                    strSSU += "3"
                Else
                    strSSU += ",3"
                End If
            End If

            If dg.Item("U4SS", pintRow).Value = "Y" Then
                If strSSU.Trim.Length = 0 Then
                    strSSU += "4"
                Else
                    strSSU += ",4"
                End If
            End If

            Dim arrString As String()
            ' An empty list still splits into one empty entry, which Val reads as 0, so a row with
            ' no flagged unit is left unchanged.
            arrString = strSSU.Split(",")

            Dim intTempU As Integer = 0
            For intPos As Integer = 0 To arrString.Length - 1
                Try
                    intTempU = Val(arrString(intPos).Trim)
                Catch ex As Exception
                End Try

                If intTempU > 0 And intTempU <> Str(intUnit) Then
                    intSellUnit = Val(arrString(intPos))
                    dg.Item("Unit", pintRow).Value = intSellUnit
                    ' UpdateItemUnit also records the new unit in mdicLineUnit, so later quantity
                    ' changes and deletes address this line.
                    UpdateItemUnit(dg.Item("ItemNum", pintRow).Value, intSellUnit, dg.Item("Qty", pintRow).Value)
                    dg.Update()
                    Exit For
                End If
            Next

            ' Clears any earlier message on success.
            lblMessage.Text = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a new order line for the item; the quantity arrives as text and is converted back with
    ''' CInt. On success it reloads this grid, and the parent plays a sound, refreshes its grid and
    ''' recomputes prices. A failure from the order lines shows its own error text and skips these
    ''' refreshes.
    ''' </summary>
    Private Sub AddItemLine(pstrItemNo As String, pstrUnit As String, pstrQty As String)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.AddItem(pstrItemNo, CInt(pstrQty), pstrUnit) Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If
            LoadGrid()
            frmParent.PlaySound("Enter")
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the quantity of the item's line in the given unit, then refreshes as AddItemLine
    ''' does, with a different sound.
    ''' </summary>
    Private Sub UpdateItemLine(pstrItemNo As String, pstrUnit As String, pstrQty As String)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pstrItemNo, CInt(pstrQty), pstrUnit) Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If
            LoadGrid()
            frmParent.PlaySound("QtyUpdated")
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the item's line to another unit with the same quantity. The unit is stored in
    ''' mdicLineUnit only after the order accepts the change, and this grid is not reloaded.
    ''' </summary>
    Private Sub UpdateItemUnit(pstrItemNo As String, pstrUnit As String, pstrQty As String)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(pstrItemNo, CInt(pstrQty), pstrUnit) Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If
            mdicLineUnit(pstrItemNo) = pstrUnit
            frmParent.PlaySound("Enter")
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' The unit of the item's order line: the one the Unit column gave it, else the default unit.
    ''' </summary>
    Private Function LineUnit(pstrItemNo As String) As String
        If mdicLineUnit.ContainsKey(pstrItemNo) Then Return mdicLineUnit(pstrItemNo)
        Return mstrDefaultUnit
    End Function

    ''' <summary>
    ''' Removes the item's line in the given unit and forgets any unit recorded for it, so later
    ''' lines for this item are addressed in the default unit again.
    ''' </summary>
    Private Sub DeleteItemLine(pstrItemNo As String, pstrUnit As String)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.DeleteItem(pstrItemNo, pstrUnit) Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If
            mdicLineUnit.Remove(pstrItemNo)
            frmParent.PlaySound("Deleted")
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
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

    ''' <summary>
    ''' Releases the search source before the form closes.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            mobjItemSearch.CleanUp()
            mobjItemSearch = Nothing

            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help PDF from the support path, built by swapping the file name in
    ''' gstrSupportPath. If that fails, it opens the copy under the install folder. Only when
    ''' neither opens does it report that help is not installed.
    ''' </summary>
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Dim strName As String = ""
            Dim strPath As String = ""

            strPath = ObjSettings.StrInstallPath & "DEPHelp\DEPItemSearch.pdf"
            strName = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-ItemSearch.pdf")

            Try
                System.Diagnostics.Process.Start(strName)
            Catch ex As Exception
                mstrError = ex.Message
                If System.IO.File.Exists(strPath) Then
                    System.Diagnostics.Process.Start(strPath)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If

            End Try
        Catch ex As Exception
            Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        Try
            StrMessage("Click to display help in PDF format.  Adobe reader will be needed to view the help file.")
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub

    Private Sub BtnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        Try
            lblMessage.Text = ""
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub

    Private Sub StrMessage(pstrMessage As String, Optional pintColor As Integer = 0)
        Dim clrMessage As Color = Color.Black

        ' A pintColor above 0 shows the message with an "Error : " prefix. A blank message with
        ' pintColor 0 clears the label, so StrMessage("") removes an earlier message.
        If pintColor > 0 Then 'This is an error message
            clrMessage = Color.Red
            ' An error with a blank message keeps the previous text but turns it red.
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
        lblMessage.ForeColor = clrMessage
    End Sub

    ''' <summary>
    ''' Shows the message on the label and in a message box titled with the application name; a
    ''' blank message does nothing.
    ''' </summary>
    Private Sub StrMessageBox(pstrMessage As String, Optional pintColor As Integer = 0)

        If pstrMessage.Trim.Length = 0 Then Exit Sub

        If pintColor > 0 Then 'This is an error message
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, vbInformation, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, vbInformation, gstrAppName & " - Message")
        End If
    End Sub

    ''' <summary>
    ''' Subscribes DetectScreenRotation to the system display-change event, but only when screen
    ''' rotation is enabled in the settings.
    ''' </summary>
    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            If Not ObjSettings.BlnScreenRotate Then Exit Sub
            AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the new orientation on the label each time the display settings change.
    ''' </summary>
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        Try
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation())
            Dim objBoundsPrimary As System.Drawing.Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Having a handler stops the grid from showing its default dialog for cell data errors; such
    ''' errors are dropped here.
    ''' </summary>
    Private Sub Dg_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dg.DataError
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
