' Displays one stored order in a modal form. Dialog_Load loads the order by its numeric id, then
' LoadUI fills the customer, header, line-item and total areas in that order before ShowDialog.
' Each loader catches its own exception, writes the text to mstrError and the status label, and
' returns False. The caller turns that False back into an exception carrying mstrError, so the
' first failure stops the rest and the form is never shown. A screen-rotation handler is attached
' only when the setting allows it, and it is detached once the dialog closes.
Imports Microsoft.Win32

Public Class FrmDEPOrderView
    ''' <summary>
    ''' Last error text. A failing loader stores it here so its caller can rethrow the same message
    ''' after getting False.
    ''' </summary>
    Private mstrError As String = ""

    ''' <summary>
    ''' Any pintColor above zero means an error: the text turns red and gets an "Error : " prefix. A
    ''' blank error message leaves the old text and only recolours it, while a blank normal message
    ''' clears the label.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        Dim objColor As System.Drawing.Color = Drawing.Color.Black

        If pintColor > 0 Then
            objColor = Drawing.Color.Red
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
        lblMessage.ForeColor = objColor
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only text does nothing at all. Otherwise the label is set and a message
    ''' box is shown; only the title and the label prefix differ between error and message.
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
    ''' A non-numeric pstrOrderID throws in CInt, so control jumps to the catch and ShowDialog is
    ''' never reached. If LoadOrder returns False, loading stops and the dialog is not shown.
    ''' </summary>
    Public Sub Dialog_Load(pstrOrderID As String)
        'normal sub new() actions
        'We just leave sub new empty, because this form needs to be re-created
        'so we can display changes. Only use form_load for tasks we want to do only once.
        Try
            ' A failure here, or in InitTabletEvents, is only reported; the second Try still loads
            ' and shows the order.
            Dim objControl As New ClsSELTAVOControls(Me)
            InitTabletEvents()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

        Try
            lblMessage.Text = ""

            ' CInt throws on a non-numeric id before LoadOrder runs. The "Order Loaded" text is
            ' then cleared by LoadUI.
            If ObjSettings.ObjSelOrder.LoadOrder(CInt(pstrOrderID)) Then
                StrMessage("Order Loaded:" & pstrOrderID, 0)
            Else
                StrMessage("*** Order Not Loaded:" & pstrOrderID, 0)
                ' The catch below overwrites the label with this same text, so the not-loaded
                ' message is what stays visible.
                Throw New Exception("*** Order Not Loaded:" & pstrOrderID)
            End If


            If LoadUI() = False Then Throw New Exception(mstrError)

            ' Blocks until the form closes (for example through BtnExit_Click), after which the
            ' Finally runs.
            Me.ShowDialog()

        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        Finally
            ' Runs on every path, including failures before ShowDialog. It detaches the static
            ' SystemEvents handler so the event no longer holds this form; removing a handler that
            ' was never added does nothing.
            RemoveHandler SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
        End Try
    End Sub
    ''' <summary>
    ''' The order matters: LoadTotalTab reads the grid rows, so it must run after LoadLineItemTab
    ''' binds them. Each False is rethrown with mstrError so that later tabs are skipped.
    ''' </summary>
    Private Function LoadUI() As Boolean
        Try
            lblMessage.Text = ""
            If LoadCustomerTab() = False Then Throw New Exception(mstrError)

            If LoadHeaderTab() = False Then Throw New Exception(mstrError)

            If LoadLineItemTab() = False Then Throw New Exception(mstrError)

            If LoadTotalTab() = False Then Throw New Exception(mstrError)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function

    Private Function LoadCustomerTab() As Boolean

        Try
            lblMessage.Text = "Loading customer..."

            ' The customer is reloaded only when the cached customer differs from the order's
            ' customer number. A non-numeric customer number makes CInt throw, and the tab reports
            ' False.
            If ObjSettings.ObjSelOrder.ObjCustomer.StrNum <> ObjSettings.ObjSelOrder.StrCustNum Then
                ObjSettings.ObjSelOrder.ObjCustomer.LoadCustomer(CInt(ObjSettings.ObjSelOrder.StrCustNum))
            End If


            lblCustomer.Text = ObjSettings.ObjSelOrder.StrCustNum & ":" & ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer
            lblAddr1.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrAddress
            lblCitySt.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCity
            lblCitySt.Text &= ", " & ObjSettings.ObjSelOrder.ObjCustomer.StrState
            lblWhse.Text = "Default Warehouse: " & ObjSettings.ObjSelOrder.ObjCustomer.StrBranch
            lblSlsmn.Text = "Default Salesman: " & ObjSettings.ObjSelOrder.ObjCustomer.StrSlsrep
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function

    Private Function LoadHeaderTab() As Boolean

        Try
            txtRemoteOrderNo.Text = CStr(ObjSettings.ObjSelOrder.IntOrderID)
            ' The order type abbreviation decides what the second header box shows. For "C" it
            ' shows the default reason, for "P" a ship date cut from the message, for "R" and "L"
            ' it is hidden, and any other type shows the route.
            Select Case ObjSettings.ObjSelOrder.StrTypeAbbr
                Case "C"
                    txtOrderType.Text = ObjSettings.ObjSelOrder.StrType
                    lblRouteHeader.Text = "Reason"
                    txtRoute.Text = ObjSettings.ObjSelOrder.StrDefaultCR
                    txtRoute.Visible = True
                    lblRouteHeader.Visible = True
                    txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage

                Case "R" 'Invoice Order
                    lblRouteHeader.Text = "Route"
                    txtOrderType.Text = ObjSettings.ObjSelOrder.StrType
                    txtRoute.Visible = False
                    lblRouteHeader.Visible = False
                    txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage

                Case "P" 'Purchase Order
                    txtOrderType.Text = ObjSettings.ObjSelOrder.StrType
                    lblRouteHeader.Text = "Ship Date"
                    txtRoute.Visible = True
                    lblRouteHeader.Visible = True

                    If ObjSettings.ObjSelOrder.StrMessage = StrNull Then
                        txtRoute.Text = ""
                        txtMessage.Text = ""
                    Else
                        ' Positions 5 to 10 become the ship date and the rest from 11 becomes the
                        ' message. For a 20-character message, that is 6 characters for the date
                        ' and 9 for the message. A message of 11 or fewer characters blanks both
                        ' boxes.
                        If ObjSettings.ObjSelOrder.StrMessage.Length > 11 Then
                            txtRoute.Text = ObjSettings.ObjSelOrder.StrMessage.Substring(5, 6)
                            txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage.Substring(11, ObjSettings.ObjSelOrder.StrMessage.Length - 11)
                        Else
                            txtRoute.Text = ""
                            txtMessage.Text = ""
                        End If
                    End If

                Case "L"
                    lblRouteHeader.Text = "Route"
                    txtOrderType.Text = ObjSettings.ObjSelOrder.StrType
                    txtRoute.Visible = False
                    lblRouteHeader.Visible = False
                    txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage

                Case Else
                    lblRouteHeader.Text = "Route"
                    txtOrderType.Text = ObjSettings.ObjSelOrder.StrType
                    If ObjSettings.ObjSelOrder.StrRoute = StrNull Then
                        txtRoute.Text = ""
                    Else
                        txtRoute.Text = ObjSettings.ObjSelOrder.StrRoute
                    End If
                    txtRoute.Visible = True
                    lblRouteHeader.Visible = True
                    txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage
            End Select

            If ObjSettings.ObjSelOrder.StrPONum <> StrNull Then
                txtPO.Text = ObjSettings.ObjSelOrder.StrPONum
            Else
                txtPO.Text = ""
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function

    Private Function LoadLineItemTab() As Boolean

        Try
            ObjSettings.ObjSelOrder.ObjLines.LoadLines("")
            ' This count is shown only briefly, because RefreshGrid calls LoadTotalTab, which
            ' clears the status label on success.
            lblMessage.Text = "Items Loaded (" & CStr(ObjSettings.ObjSelOrder.ObjLines.IntCount) & ")"

            RefreshGrid()
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function

    Private Sub RefreshGrid()
        Try
            ' The grid's tab is not shown yet: its window is made before binding, or Mono binds it
            ' again when the tab opens and the column set-up below is lost.
            Dim hWnd As IntPtr = dgLines.Handle
            dgLines.DataSource = ObjSettings.ObjSelOrder.ObjLines.Dt
            dgLines.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

            ' If any named column is missing, Columns returns Nothing and the next access throws.
            ' The remaining layout steps are then skipped without a message, while the totals
            ' below still load.
            Try
                dgLines.Columns("OrderID").Visible = False

                dgLines.Columns("LineNum").Width = 60
                dgLines.Columns("LineNum").Visible = False

                ' The warehouse column is shown only when multiple warehouses are enabled.
                If ObjSettings.BlnMultipleWarehouse = True Then
                    dgLines.Columns("Whse").Width = 60
                    dgLines.Columns("Whse").Visible = True
                Else
                    dgLines.Columns("Whse").Visible = False
                End If

                dgLines.Columns("Item").Width = 100
                dgLines.Columns("ItemDesc").Width = 350
                dgLines.Columns("Unit").Width = 40
                dgLines.Columns("Unit").Visible = False
                dgLines.Columns("UM").Width = 60
                dgLines.Columns("Qty").Width = 40
                dgLines.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dgLines.Columns("Override").Visible = False
                ' Price is shrunk to its minimum width and then hidden.
                dgLines.Columns("Price").Width = dgLines.Columns("Price").MinimumWidth
                dgLines.Columns("Price").Visible = False
                dgLines.Columns("Extended").Width = 100
                dgLines.Columns("Extended").Visible = True
                dgLines.Columns("Extended").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgLines.Columns("CR").Visible = False
                dgLines.Columns("RtlPak").Width = 60
                dgLines.Columns("Retail").Width = 60
                dgLines.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Catch ex As Exception

            End Try

            ' Totals are computed here as soon as the grid is bound. LoadUI runs LoadTotalTab
            ' again, which gives the same figures.
            Call LoadTotalTab()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Function LoadTotalTab() As Boolean

        Try
            Dim i As Integer
            Dim sngTotal As Single = 0

            ' Clears any status text left by the earlier loaders.
            StrMessage("", 0)
            ' The item count is the grid row count, one per displayed row.
            lblItemCnt.Text = CStr(dgLines.RowCount)
            lblPieceCnt.Text = "0"

            i = 0
            For Row As Integer = 0 To dgLines.RowCount - 1 Step 1
                If Not IsDBNull(dgLines.Rows(Row).Cells("Qty").Value) AndAlso dgLines.Rows(Row).Cells("Qty").Value <> StrNull Then
                    ' Val takes the leading number of the cell text, and CInt rounds the running
                    ' sum at each row. For example, quantities "2" and "3" give 5, while a single
                    ' "1.5" gives CInt(1.5) = 2.
                    i = CInt(i + Val(dgLines.Rows(Row).Cells("Qty").Value))
                End If
                ' The total sums the lines' Extended as the order editor does; a line without a
                ' price adds 0.
                If Not IsDBNull(dgLines.Rows(Row).Cells("Extended").Value) Then
                    sngTotal = sngTotal + Val(dgLines.Rows(Row).Cells("Extended").Value)
                End If
            Next
            lblPieceCnt.Text = i.ToString
            ' N2 shows two decimals with group separators. For example, Extended values 10 and 2.5
            ' show as "12.50".
            lblTotalOrder.Text = sngTotal.ToString("N2")

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function


    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Closing ends ShowDialog in Dialog_Load, so its Finally then detaches the rotation
        ' handler.
        Me.Close()
    End Sub

    Private Sub InitTabletEvents()
        'This Sub will initialize the use of events that pertain to Tablet features 
        'as detailed below
        Try
            StrMessage("Initializing Tablet Functions...", 0)

            'Apply specific event handlers that will serve to detect rotation of the screen
            If Not ObjSettings.BlnScreenRotate Then Exit Sub

            AddHandler SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by SystemEvents whenever display settings change, not only on rotation. It writes the
    ''' current orientation to the status label.
    ''' </summary>
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        'Use this event to detect and handle screen rotation for
        'Tablets, Mobiles, etc. that may use tilt to rotate screens
        Try

            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation(), 0)

            Dim bounds As System.Drawing.Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)

        Catch ex As Exception
            ' Errors here also pop up a message box, unlike the loaders, which only set the label.
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub


End Class
