''' <summary>
''' The customer's purchase history from the office files (one row per item and unit), with the
''' order's quantities, filtered as on the order screen. A quantity keyed in the Qty column adds,
''' changes or removes the order's line in that unit.
''' </summary>
Public Class FrmDEPCustHistory

    'Objects
    Public frmParent As frmDEPOrderEdit

    'Variables
    Private mblnLoading As Boolean = True
    Protected mintFilterBy As Integer = 0
    Protected mstrFilterBy As String = ""
    Protected mintFilterBy2 As Integer = 0
    Protected mstrFilterBy2 As String = ""
    Protected mstrSortBy As String = "Item"
    Private mintOldQty As Integer = 0
    Private mstrError As String = ""

    Private Sub FrmDEPCustHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            StrMessage(".")
            mblnLoading = True
            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer

            ' The history object is shared and keeps the customer and order it was made with.
            ObjSettings.ObjCustHistory.StrCustNum = ObjSettings.ObjSelOrder.StrCustNum
            ObjSettings.ObjCustHistory.IntOrderID = ObjSettings.ObjSelOrder.IntOrderID

            ' The kind of filter and its value come from the order screen.
            mintFilterBy = frmParent.mintFilterBy
            If mintFilterBy > 0 Then mstrFilterBy = frmParent.mstrFilterBy
            If frmParent.chkSortByNum.Checked Then mstrSortBy = "ItemNo"
            lblFilter.Text = frmParent.lblHistoryFilter.Text

            LoadFilters()
            mblnLoading = False
            If Not LoadGrid() Then Throw New Exception(mstrError)
            Me.Location = New Point(20, 20)

        Catch ex As Exception
            mblnLoading = False
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' The first box lists the classes of the filter's kind found in the history, the order screen's
    ''' one selected when present; for a category the second lists its sales classes.
    ''' </summary>
    Private Sub LoadFilters()
        Try
            cboFilter1.Enabled = False
            cboFilter2.Enabled = False
            If mintFilterBy = 0 Then Exit Sub
            If Not ObjSettings.ObjCustHistory.LoadFilter1(mintFilterBy) Then Throw New Exception(ObjSettings.ObjCustHistory.StrError)
            cboFilter1.DataSource = ObjSettings.ObjCustHistory.DtFilter1
            cboFilter1.DisplayMember = "Display"
            cboFilter1.Enabled = True
            cboFilter1.SelectedIndex = -1
            For intRow As Integer = 0 To ObjSettings.ObjCustHistory.DtFilter1.Rows.Count - 1
                If ObjSettings.ObjCustHistory.DtFilter1.Rows(intRow).Item(0).ToString = mstrFilterBy Then
                    cboFilter1.SelectedIndex = intRow
                End If
            Next
            If cboFilter1.SelectedIndex < 0 Then mstrFilterBy = ""
            LoadFilter2()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub LoadFilter2()
        mintFilterBy2 = 0
        mstrFilterBy2 = ""
        cboFilter2.DataSource = Nothing
        cboFilter2.Enabled = False
        If mintFilterBy <> ENUM_FILTER_BY.CATEGORY OrElse mstrFilterBy.Length = 0 Then Exit Sub
        If Not ObjSettings.ObjCustHistory.LoadFilter2(mstrFilterBy) Then Throw New Exception(ObjSettings.ObjCustHistory.StrError)
        cboFilter2.DataSource = ObjSettings.ObjCustHistory.DtFilter2
        cboFilter2.DisplayMember = "Display"
        cboFilter2.SelectedIndex = -1
        cboFilter2.Enabled = True
    End Sub

    Private Sub CboFilter1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilter1.SelectedIndexChanged
        Try
            If mblnLoading OrElse cboFilter1.SelectedIndex < 0 Then Exit Sub
            mblnLoading = True
            ' The code is the first column, as in the order screen's class box.
            mstrFilterBy = CType(cboFilter1.SelectedItem, DataRowView)(0).ToString
            LoadFilter2()
            mblnLoading = False
            LoadGrid()
        Catch ex As Exception
            mblnLoading = False
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub CboFilter2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilter2.SelectedIndexChanged
        Try
            If mblnLoading OrElse cboFilter2.SelectedIndex < 0 Then Exit Sub
            mintFilterBy2 = ENUM_FILTER_BY.SALES_CLASS
            mstrFilterBy2 = CType(cboFilter2.SelectedItem, DataRowView)(0).ToString
            LoadGrid()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnShowAll_Click(sender As Object, e As EventArgs) Handles btnShowAll.Click
        Try
            mblnLoading = True
            mstrFilterBy = ""
            cboFilter1.SelectedIndex = -1
            LoadFilter2()
            mblnLoading = False
            LoadGrid()
        Catch ex As Exception
            mblnLoading = False
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' The history for the filter chosen, into ObjCustHistory.Dt.
    ''' </summary>
    Protected Overridable Function LoadHistory() As Boolean
        If mstrFilterBy.Length = 0 Then
            Return ObjSettings.ObjCustHistory.LoadHistory(mstrSortBy, False)
        Else
            Return ObjSettings.ObjCustHistory.LoadHistory(mintFilterBy, mstrFilterBy, mintFilterBy2, mstrFilterBy2, mstrSortBy, False)
        End If
    End Function

    Private Function LoadGrid() As Boolean
        Try
            If Not LoadHistory() Then Throw New Exception(ObjSettings.ObjCustHistory.StrError)

            dg.DataSource = ObjSettings.ObjCustHistory.Dt
            ' Only the quantities are keyed; every other column is read-only.
            For Each objCol As DataGridViewColumn In dg.Columns
                objCol.ReadOnly = Not IsQtyColumn(objCol.Name)
                If Not objCol.ReadOnly Then
                    objCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    objCol.DefaultCellStyle.BackColor = Color.LightYellow
                End If
            Next
            ShowColumns()
            ' Keys typed on opening go to the first row's first quantity cell, not a hidden column.
            For Each objCol As DataGridViewColumn In dg.Columns
                If dg.RowCount > 0 AndAlso objCol.Visible AndAlso Not objCol.ReadOnly Then
                    dg.CurrentCell = dg.Rows(0).Cells(objCol.Index)
                    Exit For
                End If
            Next
            dg.AutoResizeColumns()
            StrMessage(dg.RowCount.ToString & " history lines")
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The column Qty is keyed.
    ''' </summary>
    Protected Overridable Function IsQtyColumn(ByVal pstrColName As String) As Boolean
        Return pstrColName.ToUpper = "QTY"
    End Function

    ''' <summary>
    ''' The customer, unit and standard price columns are hidden.
    ''' </summary>
    Protected Overridable Sub ShowColumns()
        dg.Columns("CustNum").Visible = False
        dg.Columns("Unit").Visible = False
        dg.Columns("StdSell").Visible = False
    End Sub

    ''' <summary>
    ''' Every quantity cell takes a quantity.
    ''' </summary>
    Protected Overridable Function CanKeyCell(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Return True
    End Function

    Private Sub Dg_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dg.CellBeginEdit
        If Not CanKeyCell(e.RowIndex, e.ColumnIndex) Then
            e.Cancel = True
            Exit Sub
        End If
        mintOldQty = Val(dg.Item(e.ColumnIndex, e.RowIndex).Value & "")
    End Sub

    Private Sub Dg_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellEndEdit
        Try
            If Not IsQtyColumn(dg.Columns(e.ColumnIndex).Name) Then Exit Sub
            PerformUpdateQty(e.RowIndex, e.ColumnIndex)
        Catch ex As Exception
            StrMessage("Could not update the quantity.", 1)
        End Try
    End Sub

    ''' <summary>
    ''' The quantity keyed replaces that of the cell's line (GetCellLine): from 0 the line is added,
    ''' at 0 it is deleted. Text that is not a whole number puts the old quantity back.
    ''' </summary>
    Private Function PerformUpdateQty(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim strItemNo As String = ""
            Dim strUnit As String = ""
            GetCellLine(pintRow, pintCol, strItemNo, strUnit)
            Dim strQty As String = (dg.Item(pintCol, pintRow).Value & "").Trim
            If strQty.Length = 0 Then strQty = "0"
            If Not IsNumeric(strQty) OrElse Val(strQty) < 0 OrElse Val(strQty) <> Int(Val(strQty)) Then
                dg.Item(pintCol, pintRow).Value = mintOldQty
                Throw New Exception("Enter a quantity of 0 or more.")
            End If
            Dim intNewQty As Integer = CInt(strQty)
            If intNewQty = mintOldQty Then Return True

            With ObjSettings.ObjCustHistory
                If mintOldQty = 0 Then
                    If Not .InsertItemLine(strItemNo, strUnit, intNewQty) Then Throw New Exception(.StrError)
                ElseIf intNewQty = 0 Then
                    If Not .DeleteItemLine(strItemNo, strUnit) Then Throw New Exception(.StrError)
                Else
                    If Not .UpdateItemLine(strItemNo, strUnit, intNewQty) Then Throw New Exception(.StrError)
                End If
            End With
            ShowQty(strItemNo, pintCol, intNewQty)

            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
            frmParent.PlaySound("QtyUpdated")
            StrMessage(strItemNo & " updated.")
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The order line a quantity cell stands for: the row's item and unit.
    ''' </summary>
    Protected Overridable Sub GetCellLine(ByVal pintRow As Integer, ByVal pintCol As Integer, ByRef pstrItemNo As String, ByRef pstrUnit As String)
        pstrItemNo = dg.Item("ItemNo", pintRow).Value
        pstrUnit = dg.Item("Unit", pintRow).Value
    End Sub

    ''' <summary>
    ''' The row keyed already shows its new quantity.
    ''' </summary>
    Protected Overridable Sub ShowQty(ByVal pstrItemNo As String, ByVal pintCol As Integer, ByVal pintQty As Integer)
    End Sub

    ''' <summary>
    ''' Text the quantity column cannot hold is refused and the old quantity stays.
    ''' </summary>
    Private Sub Dg_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dg.DataError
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

    ''' <summary>
    ''' A colour above 0 adds the "Error : " prefix. Blank messages leave the label unchanged.
    ''' </summary>
    Protected Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.Text = pstrMessage
        End If
    End Sub

End Class
