#Region "Imports"
'------------------------------------------------------------------------------
Imports NorleNo.modDEPGlobals

#End Region

''' <summary>
''' Edits the header of ObjSettings.ObjSelOrder for the order entry screen (v2): type, route, PO,
''' message, ship date, default credit reason and warehouse. Each changed field is written through
''' the order's own Change method and then kept on the order in memory, so the editor's next save
''' writes the same values. The caller hands over its lines grid and its audio setting.
''' </summary>
Public Class DiaZALVERIAOrderHeader
    'CLASS VARIABLES
    Public mstrError As String = ""
    Public BlnPlayAudio As Boolean = False
    ''' <summary>
    ''' The order editor's lines grid. While it holds lines, the type and warehouse stay locked.
    ''' </summary>
    Public DgLines As DataGridView
    Private mblnLoading As Boolean = True
    ' End Class Level

#Region "Form Fill Data Subs"
    Private Sub DiaZALVERIAOrderHeader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mblnLoading = True
            lblMessage.Text = ""
            If ObjSettings.ObjSelOrder Is Nothing Then Throw New Exception("Order not valid.")
            If Not ObjSettings.LoadOrderTypesCBO(cboOrderType, ObjSettings.ObjSelOrder.IntType) Then
                mstrError = "Could not load order types."
            End If
            If ObjSettings.LoadReasonsCBO(cboDefReason) = False Then
                mstrError = "Could not load reasons."
            End If
            ' The reason code is the first character of the item text.
            For intCtr As Integer = 0 To cboDefReason.Items.Count - 1
                If ObjSettings.ObjSelOrder.StrDefaultCR = cboDefReason.Items(intCtr).ToString.Substring(0, 1) Then
                    cboDefReason.SelectedIndex = intCtr
                    Exit For
                End If
            Next
            If ObjSettings.LoadWarehouseCBO(cboWarehouse, 0) = False Then
                mstrError = "Could not load warehouses."
            End If
            If cboWarehouse.FindStringExact(ObjSettings.ObjSelOrder.StrWhse) >= 0 Then
                cboWarehouse.SelectedIndex = cboWarehouse.FindStringExact(ObjSettings.ObjSelOrder.StrWhse)
            End If
            lblWarehouse.Visible = ObjSettings.BlnMultipleWarehouse
            cboWarehouse.Visible = ObjSettings.BlnMultipleWarehouse

            txtRoute.Enabled = ObjSettings.BlnAllowRoutes
            txtPO.Enabled = ObjSettings.BlnAllowPOs
            txtRoute.Text = ObjSettings.ObjSelOrder.StrRoute.Trim
            txtPO.Text = ObjSettings.ObjSelOrder.StrPONum.Trim
            txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage.Trim

            ' Pre-books ship from tomorrow on. The stored ship date is MMddyy.
            dtpShipDate.MinDate = DateAdd(DateInterval.Day, 1, Today.Date)
            Dim strShipDate As String = ObjSettings.ObjSelOrder.StrShipDate.Trim
            If strShipDate.Length = 6 Then
                Dim dtShip As Date = DateSerial(2000 + Val(strShipDate.Substring(4, 2)), Val(strShipDate.Substring(0, 2)), Val(strShipDate.Substring(2, 2)))
                If dtShip >= dtpShipDate.MinDate Then dtpShipDate.Value = dtShip
            End If

            ' Once the order has lines, its type and warehouse can no longer change.
            If DgLines IsNot Nothing AndAlso DgLines.RowCount > 0 Then
                cboOrderType.Enabled = False
                cboWarehouse.Enabled = False
            End If
            ShowTypeFields()
            mblnLoading = False
            If mstrError.Length > 0 Then lblMessage.Text = mstrError
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub CboOrderType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOrderType.SelectedIndexChanged
        If Not mblnLoading Then ShowTypeFields()
    End Sub

    ''' <summary>
    ''' Shows the fields the selected type uses: a route for orders, the default reason for credits
    ''' (their route is "CR" and the reason), the ship date for pre-books (their message is 12
    ''' characters long). Labels and retail inventory take neither a route nor a reason.
    ''' </summary>
    Private Sub ShowTypeFields()
        Try
            Dim intType As Integer = Val(cboOrderType.Text)
            lblRouteHeader.Text = "Route"
            lblRouteHeader.Visible = (intType = 0 Or intType = 3)
            txtRoute.Visible = (intType = 0)
            dtpShipDate.Visible = (intType = 3)
            lblDefReasonHdr.Visible = (intType = 1)
            cboDefReason.Visible = (intType = 1)
            If intType = 3 Then
                lblRouteHeader.Text = "Ship Date"
                txtMessage.MaxLength = 12
            Else
                txtMessage.MaxLength = 22
            End If
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

#End Region
    'FORM BUTTON SUBS
#Region "Form Toolbar Buttons"

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            PerformSave()
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region
    'FORM PERFORM ACTIONS
#Region "Form Perform Save"

    ''' <summary>
    ''' Writes only the fields that differ from the order. The form stays open when a write fails.
    ''' </summary>
    Private Sub PerformSave()
        Try
            lblMessage.Text = ""
            Dim objOrder As ClsSQLOrder = ObjSettings.ObjSelOrder
            Dim intType As Integer = objOrder.IntType
            If cboOrderType.SelectedIndex >= 0 Then intType = Val(cboOrderType.Text)
            Dim strRoute As String = txtRoute.Text.Trim
            Dim strReason As String = objOrder.StrDefaultCR
            Dim strShipDate As String = objOrder.StrShipDate

            Select Case intType
                Case 1
                    If cboDefReason.Text.Trim.Length > 0 Then strReason = cboDefReason.Text.Trim.Substring(0, 1)
                    strRoute = "CR" & strReason
                Case 3
                    strShipDate = dtpShipDate.Value.ToString("MMddyy")
                    strRoute = strShipDate
            End Select

            If intType <> objOrder.IntType Then
                If Not objOrder.ChangeOrderType(intType) Then Throw New Exception(objOrder.StrError)
                objOrder.IntType = intType
            End If
            If strRoute <> objOrder.StrRoute.Trim Then
                If Not objOrder.ChangeRoute(strRoute) Then Throw New Exception(objOrder.StrError)
                objOrder.StrRoute = strRoute
            End If
            If txtPO.Text.Trim <> objOrder.StrPONum.Trim Then
                If Not objOrder.ChangePONum(txtPO.Text.Trim) Then Throw New Exception(objOrder.StrError)
                objOrder.StrPONum = txtPO.Text.Trim
            End If
            If txtMessage.Text.Trim <> objOrder.StrMessage.Trim Then
                If Not objOrder.ChangeMessage(txtMessage.Text.Trim) Then Throw New Exception(objOrder.StrError)
                objOrder.StrMessage = txtMessage.Text.Trim
            End If
            If strShipDate <> objOrder.StrShipDate Then
                If Not objOrder.ChangeShipDate(strShipDate) Then Throw New Exception(objOrder.StrError)
                objOrder.StrShipDate = strShipDate
            End If
            If strReason <> objOrder.StrDefaultCR Then
                If Not objOrder.ChangeReason(strReason) Then Throw New Exception(objOrder.StrError)
                objOrder.StrDefaultCR = strReason
            End If
            If cboWarehouse.Visible AndAlso cboWarehouse.Text.Length > 0 AndAlso cboWarehouse.Text <> objOrder.StrWhse Then
                If Not objOrder.ChangeWhse(cboWarehouse.Text) Then Throw New Exception(objOrder.StrError)
                objOrder.StrWhse = cboWarehouse.Text
            End If

            PlaySound()
            Me.Close()
        Catch ex As Exception
            Beep()
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub PlaySound()
        Try
            If BlnPlayAudio Then My.Computer.Audio.Play(My.Resources.GoodScan, AudioPlayMode.Background)
        Catch ex As Exception
        End Try
    End Sub

#End Region
End Class
