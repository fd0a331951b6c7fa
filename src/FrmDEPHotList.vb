' Lets the user build up the selected order from a chosen hot list by clicking cells in a grid. On
' load, cboHotList is filled from ClsDEPHotList. Choosing a list loads its items into dgItems,
' where a click on Qty adds one, a double click on Qty lowers the quantity, and a click on Unit
' switches to another sellable unit. Each change goes straight to ObjSettings.ObjSelOrder.ObjLines
' as an add, a quantity replace, a unit update or a delete, and frmParent is then asked to refresh
' its grid and prices. Errors travel in mstrError and are shown in lblMessage.
Imports Microsoft.Win32


Public Class FrmDEPHotList
    ''' <summary>
    ''' Every successful add, quantity update, unit change or delete calls RefreshGridNew and
    ''' UpdatePrices on this form, so the order screen follows the order lines.
    ''' </summary>
    Public frmParent As frmDEPOrderEdit
    Public frmParent2 As DiaZALVERIAOrderHeader
    ''' <summary>
    ''' Holds the hot-list tables. LoadHotLists fills DtHotLists for the combo, and LoadHotListItems
    ''' fills DtHotListItems for the grid. Both are bound directly as data sources.
    ''' </summary>
    Private mobjHotList As ClsDEPHotList
    Private mblnLoading As Boolean = True
    ''' <summary>
    ''' Kept as text because the order-line calls take the unit as a string.
    ''' </summary>
    Private mstrDefaultUnit As String = "0"
    ' The unit the Unit column moved each item's order line to; other lines are in the default unit.
    Private mdicLineUnit As New Dictionary(Of String, String)
    Private mstrSearchData As String = ""
    ''' <summary>
    ''' Last error text. The loading helpers store it and return False, and their callers rethrow it
    ''' so that a single Catch shows it in lblMessage.
    ''' </summary>
    Private mstrError As String = ""
    Private mintSelHotListID As Integer = 0
    Private mintSelBookHeadingID As Integer = 0
    Private mstrSortBy As String = "Item"
    Private mblnSortDesc As Boolean = False
    ''' <summary>
    ''' Row index that the Qty handlers reselect and scroll to after the grid changes. A header
    ''' click resets it to 0 because sorting reorders the rows.
    ''' </summary>
    Private mintCurrrentRow As Integer = 0

    Private Sub FrmDEPHotList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            StrMessage(".", 0)
            If mobjHotList Is Nothing Then
                mobjHotList = New ClsDEPHotList
            End If

            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer
            ' Load reads frmParent here, so it must be assigned before the form is shown. The
            ' unit's index, stored as text, becomes the unit for every line this screen adds, and
            ' for updates and deletes of lines the Unit column has not moved.
            mstrDefaultUnit = frmParent.cboUnit.SelectedIndex

            ' On failure LoadHotList has already bound an empty table, and this throws the stored
            ' error so that the Catch below shows it.
            If Not (LoadHotList()) Then Throw New Exception(mstrError)
            ' Binding the lists selects the first one, and SelectedIndexChanged loads its items.
            If cboHotList.Items.Count >= 1 Then cboHotList.SelectedIndex = 0

            Me.Location = New Point(20, 20)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the result of mobjHotList.LoadHotLists. On False the combo gets an empty table, so
    ''' no earlier lists stay selectable.
    ''' </summary>
    Private Function LoadHotList() As Boolean
        Try
            LoadHotList = mobjHotList.LoadHotLists
            If LoadHotList Then
                ' The display column is set before the rows, so the first list's text is there
                ' when binding selects it.
                cboHotList.DisplayMember = "Hot List"
                cboHotList.DataSource = mobjHotList.DtHotLists
            Else
                cboHotList.DataSource = New DataTable
            End If
        Catch ex As Exception
            mstrError = ex.Message
            LoadHotList = False
        End Try
    End Function


    Private Sub CboHotList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHotList.SelectedIndexChanged
        Try
            ' Val keeps only the leading number of the displayed text, so "12 Fruit" gives 12, and
            ' text without a leading number gives 0, which is then passed on to the item load.
            mintSelHotListID = Val(cboHotList.Text)

            StrMessage("Loading hot list items for ID: " & mintSelHotListID.ToString, 0)
            If Not (LoadHotListItems()) Then Throw New Exception(mstrError)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds dgItems to the items of mintSelHotListID and then sets each column's visibility,
    ''' alignment and sorting by name. It runs on every list change and after each add or quantity
    ''' update, and rebinding recreates the rows, so any cell styling must be applied after it
    ''' returns.
    ''' </summary>
    Private Function LoadHotListItems() As Boolean
        LoadHotListItems = False
        Try

            LoadHotListItems = mobjHotList.LoadHotListItems(mintSelHotListID)
            If LoadHotListItems Then
                dgItems.DataSource = mobjHotList.DtHotListItems
            Else
                dgItems.DataSource = New DataTable
            End If

            dgItems.AutoResizeColumns()

            With dgItems
                ' A missing column ends the visibility settings quietly here. Columns after the
                ' missing one keep their default visibility, and loading goes on.
                Try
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
                Catch ex As Exception

                End Try
            End With

            ' These lookups sit outside the inner Try, so if any of these five columns is absent
            ' (as with the empty table bound on failure), the whole load returns False.
            dgItems.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgItems.Columns("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgItems.Columns("SSPrice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgItems.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgItems.Columns("SSUQOH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Clicking the Qty header therefore doesn't reorder the rows.
            dgItems.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable

        Catch ex As Exception
            mstrError = ex.Message
            LoadHotListItems = False
        End Try
    End Function

    ''' <summary>
    ''' Header clicks (RowIndex below 0) record a sort direction and reset the row to reselect.
    ''' Clicks on data cells act only in the Qty or Unit column, matched case-insensitively; clicks
    ''' in any other column do nothing.
    ''' </summary>
    Private Sub Dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgItems.CellClick
        If e.ColumnIndex >= 0 Then
            Dim strColumnName As String = dgItems.Columns(e.ColumnIndex).Name
            If e.RowIndex < 0 Then
                mblnSortDesc = False
                ' mblnSortDesc ends up True when the grid is unsorted or ascending, and False only
                ' when it is already descending.
                If dgItems.SortOrder <> SortOrder.Descending Then mblnSortDesc = True
                mintCurrrentRow = 0
            Else
                Try
                    If (strColumnName.ToUpper <> "QTY") And (strColumnName.ToUpper <> "UNIT") Then Exit Sub

                    'Perform order option update here.. QTY (add 1), UNIT (show possible units and allow change)
                    If e.RowIndex >= 0 Then
                        mintCurrrentRow = e.RowIndex
                        If strColumnName.ToUpper = "QTY" Then
                            ' The result needs no handling here, because PerformUpdateGridWithAdd1
                            ' shows its own errors.
                            If Not (PerformUpdateGridWithAdd1(e.RowIndex, e.ColumnIndex)) Then

                            End If
                        Else
                            PerformUpdateUnit(e.RowIndex, e.ColumnIndex)
                        End If
                    End If
                Catch ex As Exception
                    StrMessage("Could not open detail.")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a data cell in the Qty column reacts to a double click, and it lowers the quantity
    ''' through PerformUpdateGridWithSub1.
    ''' </summary>
    Private Sub DgItems_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgItems.CellDoubleClick
        If e.ColumnIndex >= 0 Then
            If e.RowIndex >= 0 Then
                Try
                    If dgItems.Columns(e.ColumnIndex).Name.ToUpper <> "QTY" Then Exit Sub
                    If e.RowIndex >= 0 Then
                        PerformUpdateGridWithSub1(e.RowIndex, e.ColumnIndex)
                    End If
                Catch ex As Exception
                    StrMessage("Could not open detail.")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raises the row's Qty by one, both in the grid and on the order. An empty Qty counts as 0, so
    ''' the first click adds a new line in the default unit, while later clicks replace the quantity
    ''' on the line in LineUnit's unit. It then colours the ItemNum cell by stock and reselects
    ''' mintCurrrentRow.
    ''' </summary>
    Private Function PerformUpdateGridWithAdd1(pintRow As Integer, pintCol As Integer) As Boolean
        Try
            Dim intOldQty As Integer = 0
            Dim intNewQty As Integer = 0

            If dgItems.Item("Qty", pintRow).Value Is DBNull.Value Then
                intOldQty = 0
            Else
                intOldQty = dgItems.Item("Qty", pintRow).Value
            End If

            'Only add 1 to current QTY
            intNewQty = intOldQty + 1
            dgItems.Item("Qty", pintRow).Value = intNewQty

            'Now, if old QTY = 0, new QTY = 1 add item to order, else update qty on order
            If intOldQty = 0 Then
                ' The Integer quantity converts to text for the String parameter.
                AddItemLine(dgItems.Item("ItemNum", pintRow).Value, mstrDefaultUnit, intNewQty)
            Else
                UpdateItemLine(dgItems.Item("ItemNum", pintRow).Value, LineUnit(dgItems.Item("ItemNum", pintRow).Value), intNewQty)
            End If

            'Now change Qty/Low/No stock color if needed
            dgItems.Update()
            'If you are adding more than avail the row will highlight in 
            If Val(dgItems.Item("SSUQOH", pintRow).Value) <= 0 Then
                dgItems.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dgItems.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Red
                dgItems.Item("ItemNum", pintRow).Style.SelectionForeColor = Color.Black
            ElseIf Val(dgItems.Item("SSUQOH", pintRow).Value) <= intNewQty Then
                dgItems.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dgItems.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Red
                dgItems.Item("ItemNum", pintRow).Style.SelectionForeColor = Color.Black
            ElseIf Val(dgItems.Item("SSUQOH", pintRow).Value) < 10 Then
                dgItems.Item("ItemNum", pintRow).Style.BackColor = Color.Yellow
                dgItems.Item("ItemNum", pintRow).Style.ForeColor = Color.Black
                dgItems.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
                dgItems.Item("ItemNum", pintRow).Style.SelectionForeColor = Color.Black
            End If

            Try
                Dim currRow As DataGridViewRow

                ' An index equal to RowCount is one past the last row, so selection falls back to
                ' the first row. Any other index out of range throws, and the Catch below skips
                ' the reselect.
                If mintCurrrentRow = dgItems.RowCount Then
                    currRow = dgItems.Rows(0)
                Else
                    currRow = dgItems.Rows(mintCurrrentRow)
                End If

                ' CurrentCell moves focus to the row's first cell, and FirstDisplayedCell scrolls
                ' the grid so that the row's Qty cell is shown first.
                dgItems.CurrentCell = currRow.Cells(0)
                currRow.Selected = True
                dgItems.FirstDisplayedCell = currRow.Cells("Qty")
            Catch ex As Exception
                'Do Nothing
            End Try
            PerformUpdateGridWithAdd1 = True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            PerformUpdateGridWithAdd1 = False
        End Try
    End Function

    ''' <summary>
    ''' Lowers the row's Qty by two and mirrors the change on the order: reaching 0 deletes the line
    ''' in LineUnit's unit, and any other result replaces its quantity. An empty Qty, or a Qty of 1
    ''' or less, is refused with an error before anything changes. For example, Qty 5 becomes 3, and
    ''' Qty 2 becomes 0, which deletes the line.
    ''' </summary>
    Private Function PerformUpdateGridWithSub1(pintRow As Integer, pintCol As Integer) As Boolean
        Try
            Dim intOldQty As Integer = 0
            Dim intNewQty As Integer = 0

            If dgItems.Item("Qty", pintRow).Value Is DBNull.Value Then
                Throw New Exception("Quantity can be negative")
            Else
                intOldQty = dgItems.Item("Qty", pintRow).Value
            End If

            If intOldQty <= 1 Then
                Throw New Exception("Quantity can be negative")
            End If
            intNewQty = intOldQty - 2
            dgItems.Item("Qty", pintRow).Value = intNewQty

            'Now, if new QTY = 0 delete item from order, else update qty on order
            If intNewQty = 0 Then
                ' DeleteItemLine also drops the item from mdicLineUnit, so a later re-add starts
                ' again in the default unit.
                DeleteItemLine(dgItems.Item("ItemNum", pintRow).Value, LineUnit(dgItems.Item("ItemNum", pintRow).Value))
            Else
                UpdateItemLine(dgItems.Item("ItemNum", pintRow).Value, LineUnit(dgItems.Item("ItemNum", pintRow).Value), intNewQty)
            End If

            ' A delete doesn't rebind the grid, unlike the update path, so the 0 written above
            ' stays in the cell.
            dgItems.Update()

            Try
                Dim currRow As DataGridViewRow

                ' Same reselect as after an add: one past the last row falls back to row 0.
                If mintCurrrentRow = dgItems.RowCount Then
                    currRow = dgItems.Rows(0)
                Else
                    currRow = dgItems.Rows(mintCurrrentRow)
                End If

                dgItems.CurrentCell = currRow.Cells(0)
                currRow.Selected = True
                dgItems.FirstDisplayedCell = currRow.Cells("Qty")
            Catch ex As Exception
                'Do Nothing
            End Try
            PerformUpdateGridWithSub1 = True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            PerformUpdateGridWithSub1 = False
        End Try
    End Function

    ''' <summary>
    ''' Moves an item already on the order to another sellable unit. Candidates are units 1 to 4,
    ''' taken in that order from the U1SS to U4SS flags equal to "Y", and the first one that differs
    ''' from the current unit wins. So the choice doesn't rotate: with units 1, 3 and 4 available,
    ''' current 1 gives 3, current 3 gives 1, and current 4 gives 1. With one sellable unit or none,
    ''' nothing changes.
    ''' </summary>
    Private Function PerformUpdateUnit(pintRow As Integer, pintCol As Integer) As Boolean
        Try
            Dim intOldQty As Integer = 0
            Dim intNewQty As Integer = 0
            Dim intNewUnit As Integer = 0
            Dim intOldUnit As Integer = 0

            If dgItems.Item("Unit", pintRow).Value Is DBNull.Value Then
                intOldUnit = 0
            Else
                intOldUnit = dgItems.Item("Unit", pintRow).Value
            End If

            If dgItems.Item("Qty", pintRow).Value Is DBNull.Value Then
                intOldQty = 0
            Else
                intOldQty = dgItems.Item("Qty", pintRow).Value
            End If

            If intOldQty = 0 Then Throw New Exception("Set quantity before changing the unit")
            ' An empty or zero Unit cell takes StdSell as the current unit for the comparison
            ' below.
            If intOldUnit = 0 Then intOldUnit = dgItems.Item("StdSell", pintRow).Value

            'Now we know there is a qty, flip through the avail sell units and find out which one is not the orig.
            Dim strAvailUnits As String = ""
            If dgItems.Item("U1SS", pintRow).Value = "Y" Then
                If strAvailUnits.Trim.Length = 0 Then
                    strAvailUnits += "1"
                Else
                    strAvailUnits += ",1"
                End If
            End If
            If dgItems.Item("U2SS", pintRow).Value = "Y" Then
                If strAvailUnits.Trim.Length = 0 Then
                    strAvailUnits += "2"
                Else
                    strAvailUnits += ",2"
                End If
            End If
            If dgItems.Item("U3SS", pintRow).Value = "Y" Then
                If strAvailUnits.Trim.Length = 0 Then
                    strAvailUnits += "3"
                Else
                    strAvailUnits += ",3"
                End If
            End If
            If dgItems.Item("U4SS", pintRow).Value = "Y" Then
                If strAvailUnits.Trim.Length = 0 Then
                    strAvailUnits += "4"
                Else
                    strAvailUnits += ",4"
                End If
            End If

            ' An empty list splits into one empty entry, which Val turns into 0, and the test
            ' below skips it.
            Dim strUnitList() As String = strAvailUnits.Split(",")
            Dim intCheck As Integer = 0
            For i = 0 To strUnitList.Length - 1
                Try
                    intCheck = Val(strUnitList(i).Trim)
                Catch ex As Exception
                    'Ignore, we could not get the unit #
                End Try
                ' Str adds a leading space, but comparing the Integer with that String converts it
                ' back to a number, so the test is numeric: intOldUnit 3 gives " 3", which equals
                ' 3.
                If (intCheck > 0) And (intCheck <> Str(intOldUnit)) Then
                    'We found our new unit, so set it, recalc item and leave
                    intNewUnit = Val(strUnitList(i))
                    dgItems.Item("Unit", pintRow).Value = intNewUnit
                    ' UpdateItemUnit changes the order line and records the new unit, but it
                    ' doesn't rebind the grid, so the Unit value written above stays visible.
                    UpdateItemUnit(dgItems.Item("ItemNum", pintRow).Value, intNewUnit, dgItems.Item("Qty", pintRow).Value)
                    dgItems.Update()
                    Exit For
                End If
            Next
            lblMessage.Text = ""
            PerformUpdateUnit = True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            PerformUpdateUnit = False
        End Try
    End Function

    ''' <summary>
    ''' Note that AddItem takes the quantity before the unit, the reverse of this method's
    ''' parameters. On success the hot list items are reloaded and the parent refreshed. On failure
    ''' ObjLines.StrError is shown and both refreshes are skipped, so the grid keeps the quantity
    ''' already written to it.
    ''' </summary>
    Private Sub AddItemLine(pstrItemNo As String, pstrUnit As String, pstrQty As String)
        Try
            If Not (ObjSettings.ObjSelOrder.ObjLines.AddItem(pstrItemNo, pstrQty, pstrUnit)) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)

            'Now update the order screen
            LoadHotListItems()
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Same path as AddItemLine, but the new total quantity goes to ReplaceQty for the existing
    ''' line in the given unit.
    ''' </summary>
    Private Sub UpdateItemLine(pstrItemNo As String, pstrUnit As String, pstrQty As String)
        Try
            If Not (ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pstrItemNo, pstrQty, pstrUnit)) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)

            'Now update the order screen
            LoadHotListItems()
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' CInt turns the quantity text back into an Integer for UpdateUnit, and text that isn't a
    ''' number throws and is shown as an error. The unit is recorded in mdicLineUnit only after
    ''' UpdateUnit succeeds, which keeps the map in step with the order lines.
    ''' </summary>
    Private Sub UpdateItemUnit(pstrItemNo As String, pstrUnit As String, pstrQty As String)
        Try

            If Not (ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(pstrItemNo, CInt(pstrQty), pstrUnit)) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            mdicLineUnit(pstrItemNo) = pstrUnit

            'Now update the order screen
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
    ''' Called when the quantity reaches 0. The map entry is removed only after the order line is
    ''' gone, and removing an item that was never mapped does nothing.
    ''' </summary>
    Private Sub DeleteItemLine(pstrItemNo As String, pstrUnit As String)
        Try

            If Not (ObjSettings.ObjSelOrder.ObjLines.DeleteItem(pstrItemNo, pstrUnit)) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            mdicLineUnit.Remove(pstrItemNo)

            'Now update the order screen
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try

            ' Closing undoes nothing, because every change was already applied to the order when
            ' its cell was clicked.
            Me.Close()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    'Help Functions for Form
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' Tries the support PDF first, whose path is built by swapping the file name in
        ' gstrSupportPath (text without "Start.pdf" is used unchanged). If Process.Start fails, it
        ' opens the installed copy under StrInstallPath, and if that file is missing the outer
        ' Catch shows an error.
        Try
            Dim strPDFPath As String = ObjSettings.StrInstallPath & "DEPHelp\DEPHotList.pdf"
            'Support PDF is where we would want to see the help
            Dim SupportPath As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-HotList.pdf")
            Try
                Process.Start(SupportPath)
            Catch ex As Exception
                mstrError = ex.Message
                If System.IO.File.Exists(strPDFPath) Then
                    Process.Start(strPDFPath)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        Try
            StrMessage("Click to display help in PDF format.  Adobe reader will be needed to view the help file.", 0)
        Catch ex As Exception
            StrMessage("", 0)
        End Try
    End Sub

    Private Sub BtnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        Try
            lblMessage.Text = ""
        Catch ex As Exception
            StrMessage("", 0)
        End Try
    End Sub

    ''' <summary>
    ''' Shows status text in lblMessage: black for pintColor 0, and red with an "Error : " prefix
    ''' for anything above 0. Empty error text leaves the old label text in place but still turns it
    ''' red, while empty normal text clears the label.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        Dim clrNormal As Color = Color.Black
        Dim clrError As Color = Color.Red
        If pintColor > 0 Then
            If (pstrMessage.Trim.Length > 0) Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If (pstrMessage.Trim.Length > 0) Then
                lblMessage.Text = pstrMessage
            Else
                lblMessage.Text = ""
            End If
        End If
        lblMessage.ForeColor = If(pintColor > 0, clrError, clrNormal)
    End Sub

    ''' <summary>
    ''' Follows the same label rules as StrMessage and also shows a message box titled with
    ''' gstrAppName. Empty text shows nothing at all.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub

        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
        End If

    End Sub

    ''' <summary>
    ''' Subscribes DetectScreenRotation to SystemEvents.DisplaySettingsChanged only when
    ''' BlnScreenRotate is set. The status message appears either way, because it is shown before
    ''' the check.
    ''' </summary>
    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            If Not (ObjSettings.BlnScreenRotate) Then Exit Sub

            'Detect Screen Rotation on Tablet only
            AddHandler SystemEvents.DisplaySettingsChanged, New EventHandler(AddressOf DetectScreenRotation)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each display-settings change once subscribed, and reports the orientation given by
    ''' gobjSettings.Orientation in the status label.
    ''' </summary>
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        Try
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation())
            Screen.GetBounds(Screen.PrimaryScreen.Bounds)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

End Class
