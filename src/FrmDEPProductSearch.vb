''' <summary>
''' Lists the items of the order's warehouse that match the filter chosen on the order screen, with
''' the order's quantities. A quantity keyed in the Qty column adds, changes or removes the line.
''' </summary>
Public Class FrmDEPProductSearch

    'Objects
    Public frmParent As frmDEPOrderEdit
    ''' <summary>
    ''' Made on the first load only, so showing the form again keeps the same search object; its
    ''' DtHistory supplies the grid's table.
    ''' </summary>
    Private mobjProductSearch As ClsDEPProductSearch

    'Variables
    Private mstrDefaultUnit As String = "0"
    ''' <summary>
    ''' Filter kind and value copied from the order screen; the second pair stays 0 and blank unless
    ''' a sales class narrows a category.
    ''' </summary>
    Private mintFilterBy As Integer = 0
    Private mstrFilterBy As String = ""
    Private mintFilterBy2 As Integer = 0
    Private mstrFilterBy2 As String = ""
    ''' <summary>
    ''' Passed unchanged to DtHistory; "I.ItemNum" replaces it when the order screen sorts by
    ''' number.
    ''' </summary>
    Private mstrSortBy As String = "Item"
    ''' <summary>
    ''' The cell's quantity when editing began. PerformUpdateQty compares the new value with it: old
    ''' 0 and new 3 adds the line, old 3 and new 0 deletes it, old 3 and new 5 replaces it.
    ''' </summary>
    Private mintOldQty As Integer = 0
    Private mstrError As String = ""

    Private Sub FrmDEPProductSearch_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            StrMessage(".")
            ' Creating the object only when it is Nothing keeps an existing search object if the
            ' form is loaded again.
            If mobjProductSearch Is Nothing Then mobjProductSearch = New ClsDEPProductSearch

            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer

            ' The unit, the filter and the sort are the order screen's. SelectedIndex is kept as
            ' text: "0" is the selling unit, "1" unit 1.
            mstrDefaultUnit = frmParent.cboUnit.SelectedIndex
            mintFilterBy = frmParent.mintFilterBy
            mstrFilterBy = frmParent.mstrFilterBy
            ' The class box is enabled for a category only; a class chosen there narrows it.
            If frmParent.cboClass.Enabled AndAlso frmParent.cboClass.Text.Trim.Length > 0 Then
                mintFilterBy2 = ENUM_FILTER_BY.SALES_CLASS
                mstrFilterBy2 = frmParent.cboClass.Text
            End If
            If frmParent.chkSortByNum.Checked Then mstrSortBy = "I.ItemNum"
            lblFilter.Text = frmParent.lblHistoryFilter.Text & " " & frmParent.cboCategories.Text

            ' LoadGrid leaves its message in mstrError, so the label shows why the grid stayed
            ' empty.
            If Not LoadGrid() Then Throw New Exception(mstrError)
            Me.Location = New Point(20, 20)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function LoadGrid() As Boolean
        Try
            ' The grid gets a new table on every call, built from the current filter and sort.
            dg.DataSource = mobjProductSearch.DtHistory(mintFilterBy, mstrFilterBy, mintFilterBy2, mstrFilterBy2, mstrSortBy, False, "")
            dg.AutoResizeColumns()

            ' Only the quantity is keyed; every other column is read-only.
            For Each objCol As DataGridViewColumn In dg.Columns
                ' Read-only is set on every column before the column is hidden, so only Qty can be
                ' edited once the chosen columns are shown again.
                objCol.ReadOnly = (objCol.Name.ToUpper <> "QTY")
                objCol.Visible = False
            Next
            ' Looking up a name the table lacks throws, and the catch below reports that as no
            ' items.
            For Each strCol As String In New String() {"Qty", "Unit", "ItemNum", "Item", "SSPrice", "Retail", "RtlPak", "UPC1", "SSUQOH"}
                dg.Columns(strCol).Visible = True
            Next
            ' Qty is moved to the first display position whatever its place in the table.
            dg.Columns("Qty").DisplayIndex = 0
            dg.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns("Qty").DefaultCellStyle.BackColor = Color.LightYellow
            dg.Columns("SSPrice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("SSUQOH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            StrMessage(dg.RowCount.ToString & " items")
            Return True

        Catch ex As Exception
            ' An empty result has no columns, so the column settings above throw.
            mstrError = "No items for this filter."
            ' Any failure above ends with this same message.
            Return False
        End Try
    End Function

    Private Sub Dg_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dg.CellBeginEdit
        ' Val turns a blank cell into 0, so an empty cell counts as an item not yet on the order.
        mintOldQty = Val(dg.Item(e.ColumnIndex, e.RowIndex).Value & "")
    End Sub

    Private Sub Dg_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellEndEdit
        Try
            ' Only Qty is editable, but ending an edit in any other column still stops here.
            If dg.Columns(e.ColumnIndex).Name.ToUpper <> "QTY" Then Exit Sub
            PerformUpdateQty(e.RowIndex, e.ColumnIndex)
        Catch ex As Exception
            StrMessage("Could not update the quantity.", 1)
        End Try
    End Sub

    ''' <summary>
    ''' The quantity keyed replaces the line's: from 0 the line is added, at 0 it is deleted. Text
    ''' that is not a whole number puts the old quantity back.
    ''' </summary>
    Private Function PerformUpdateQty(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim strItemNo As String = dg.Item("ItemNum", pintRow).Value
            Dim strQty As String = (dg.Item(pintCol, pintRow).Value & "").Trim
            ' A cleared cell counts as 0, which deletes a line that had a quantity.
            If strQty.Length = 0 Then strQty = "0"
            ' "-1" fails the sign test and "2.5" fails the whole-number test; either puts the old
            ' quantity back in the cell.
            If Not IsNumeric(strQty) OrElse Val(strQty) < 0 OrElse Val(strQty) <> Int(Val(strQty)) Then
                dg.Item(pintCol, pintRow).Value = mintOldQty
                Throw New Exception("Enter a quantity of 0 or more.")
            End If
            Dim intNewQty As Integer = CInt(strQty)
            ' An unchanged quantity leaves the order alone and skips the refresh of the order
            ' screen.
            If intNewQty = mintOldQty Then Return True

            If mintOldQty = 0 Then
                ' Each helper shows its own error message and refreshes the order screen only
                ' after its line call succeeds.
                AddItemLine(strItemNo, mstrDefaultUnit, intNewQty)
            ElseIf intNewQty = 0 Then
                DeleteItemLine(strItemNo, mstrDefaultUnit)
            Else
                UpdateItemLine(strItemNo, mstrDefaultUnit, intNewQty)
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Text the quantity column cannot hold is refused and the old quantity stays.
    ''' </summary>
    Private Sub Dg_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dg.DataError
        ' Turning off ThrowException and cancelling the edit keeps the grid's own error dialog
        ' from showing and leaves the old value in the cell.
        e.Cancel = False
        e.ThrowException = False
        dg.CancelEdit()
        StrMessage("Enter a quantity of 0 or more.", 1)
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AddItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pintQty As Integer)
        Try
            ' ObjLines takes the item, then the quantity, then the unit.
            If Not ObjSettings.ObjSelOrder.ObjLines.AddItem(pstrItemNo, pintQty, pstrUnit) _
                Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            RefreshParent(pstrItemNo & " added.")

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub UpdateItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pintQty As Integer)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pstrItemNo, pintQty, pstrUnit) _
                Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            RefreshParent(pstrItemNo & " updated.")

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub DeleteItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.DeleteItem(pstrItemNo, pstrUnit) _
                Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            RefreshParent(pstrItemNo & " removed.")

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub RefreshParent(ByVal pstrMessage As String)
        ' The order screen redraws its lines, then recalculates its prices, before the sound plays
        ' and the message shows here.
        frmParent.RefreshGridNew()
        frmParent.UpdatePrices()
        frmParent.PlaySound("QtyUpdated")
        StrMessage(pstrMessage)
    End Sub

    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        ' A blank message leaves the last one showing.
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.Text = pstrMessage
        End If
    End Sub

End Class
