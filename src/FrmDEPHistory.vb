''' <summary>
''' Orders > View History: the orders already sent (status 2, view HOGrid), newest first. The
''' selected order opens read-only in the order view, or is copied back as a new held order or as a
''' template.
''' </summary>
Public Class FrmDEPHistory
    Private mstrError As String = ""
    Protected WithEvents MobjSQLOrders As ClsSQLOrders

    ''' <summary>
    ''' A blank message leaves lblMessage unchanged. With pintColor &gt; 0 the text gets an
    ''' "Error : " prefix and shows in red.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.ForeColor = Drawing.Color.Red
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.ForeColor = Drawing.Color.Black
            lblMessage.Text = pstrMessage
        End If
    End Sub

    Private Sub FrmDEPHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim objControl As New ClsSELTAVOControls(Me)
            lblMessage.Text = ""
            MobjSQLOrders = New ClsSQLOrders
            LoadGrid()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Fills MobjSQLOrders.Dt with the orders this form lists: the sent orders here.
    ''' </summary>
    Protected Overridable Function LoadOrders() As Boolean
        Return MobjSQLOrders.CreateHOGrid()
    End Function

    Private Function LoadGrid() As Boolean
        Try
            If Not LoadOrders() Then Throw New Exception(MobjSQLOrders.StrError)
            dgOrders.DataSource = MobjSQLOrders.Dt
            dgOrders.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            StrMessage("Orders: " & MobjSQLOrders.IntCount.ToString, 0)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The OrderID of the grid's current row; throws when no order is selected.
    ''' </summary>
    Private Function SelectedOrderID() As String
        If dgOrders.CurrentRow Is Nothing Then Throw New Exception("Select an order first.")
        Return dgOrders.CurrentRow.Cells("OrderID").Value.ToString
    End Function

    ''' <summary>
    ''' Progress text raised by MobjSQLOrders (e.g. "Copied Order: 12") is shown in lblMessage.
    ''' </summary>
    Private Sub MobjSQLOrders_DisplayUIMessage(pstrMessage As String) Handles MobjSQLOrders.DisplayUIMessage
        StrMessage(pstrMessage, 0)
    End Sub

    Private Sub BtnView_Click(sender As Object, e As EventArgs) Handles btnView.Click
        Try
            ' The order view loads the order into ObjSettings.ObjSelOrder and shows it modally.
            Dim frm As New FrmDEPOrderView
            frm.Dialog_Load(SelectedOrderID())
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub DgOrders_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgOrders.CellDoubleClick
        If e.RowIndex >= 0 Then btnView.PerformClick()
    End Sub

    ''' <summary>
    ''' Copies the order and its lines into a new held order (status 0, type 0) that shows in the
    ''' main window's current orders.
    ''' </summary>
    Private Sub BtnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        Try
            If MobjSQLOrders.CopyOrder(CInt(SelectedOrderID())) = False Then Throw New Exception(MobjSQLOrders.StrError)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnTemplate_Click(sender As Object, e As EventArgs) Handles btnTemplate.Click
        Try
            If MobjSQLOrders.CopyOrderAsTemplate(CInt(SelectedOrderID())) = False Then Throw New Exception(MobjSQLOrders.StrError)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
