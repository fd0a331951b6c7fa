' Builds the order-entry main form: it loads settings and UI state, binds the current orders to a
' grid and lets the user hold or send an order by clicking or keying on it. On load the
' constructor's objects are used by LoadUI and then RefreshUI, which calls LoadGrid, checks the
' expiry date and refreshes each data area. Grid mouse and key handlers record the chosen order's
' number, row and column in shared fields, which HoldOrder and the send path read. Helpers report
' failure by returning False and leaving the text in mstrError, which the callers rethrow or show.
Imports System.Data.SQLite
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports WinSCP
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles
Imports System.Data.SqlClient

Partial Public Class frmDEPmain
    Inherits System.Windows.Forms.Form

#Region "UI Events"
#Region "Form Events"
    ''' <summary>
    ''' Last error text; a failing helper stores it here and returns False so its caller can throw
    ''' or display it.
    ''' </summary>
    Private mstrError As String = ""
    Private mblnDebug As Boolean = False
    Private mblnAutoLoadFiles As Boolean = False
    Private mblnAutoLoading As Boolean = False   'an automatic load is running; its own refresh starts no other
    Private mblnDisplayItemCount As Boolean = True

    Private mintTries As Integer = 0
    Private mstrFTPLicense = "YOUR-FTP-LICENSE-KEY"
    Private mstrSelOrderNo As String = ""
    ''' <summary>
    ''' Selected grid row and column; -1 means no order is selected, as set when a click misses
    ''' every row.
    ''' </summary>
    Private mintSelOrderRow As Integer = -1
    Private mintSelOrderCol As Integer = -1
    Private mstrDLMessage As String = ""
    Private mblnDLCustFile As Boolean = False
    Private mblnDLItemFile As Boolean = False
    Private mblnDLScanFile As Boolean = False
    Private mblnDLPriceFile As Boolean = False
    Private FtpV2 As ClsWinSCPvb = New ClsWinSCPvb


    ''' <summary>
    ''' Both objects are created here because the Load handler and grid events use them, and the
    ''' Handles clause on DisplayUIMessage requires MobjSQLOrders to be a WithEvents field.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MobjHost = New ClsSELTAVOHostServer2
        MobjSQLOrders = New ClsSQLOrders
    End Sub

    Private Sub FrmDEPmain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each stage has its own Try, so a logging or tablet setup failure is shown but does not
        ' stop the UI from loading.
        Try
            InitLog()
        Catch ex As Exception
            mstrError = ex.Message
            Me.StrMessage(mstrError, 1)
        End Try
        Try
            Dim objControls As New ClsSELTAVOControls(Me)
            InitTabletEvents()
        Catch ex As Exception
            mstrError = ex.Message
            Me.StrMessage(mstrError, 1)
        End Try

        Try
            ' RefreshUI runs only when LoadUI succeeds; either failure surfaces as a message box.
            If Not LoadUI() Then Throw New Exception(mstrError)
            If Not RefreshUI() Then Throw New Exception(mstrError)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try

    End Sub

    Private Function LoadUI() As Boolean
        Try

            StrMessage("", 0)
            lblInst.Text = ""
            Me.mblnAutoLoadFiles = ObjSettings.BlnAutoUpdateFiles

            If ObjSettings.BlnTestCnnOnStart Then
                If Not RefreshCnn() Then
                    StrMessage("Loading ... Problem testing connection", 0)
                End If
            Else
                DisplayCnnStatus(False)
            End If

            InitTickerSettings()

            ' For Telxon this sets up the Telxon mode but leaves the button alone; RefreshUI later
            ' decides the final timer and button visibility for every scan type.
            Select Case ObjSettings.IntScanType
                Case modDEPGlobals.gScanType.Ticker
                    StrMessage("Loading ... auto load is on", 0)
                    ' The ticker timer fires every 10000 ms, i.e. every 10 seconds.
                    tmrTickerLoad.Interval = 10000
                    tmrTickerLoad.Enabled = True
                    chkAutoLoad.Visible = True
                    btnTelxon.Visible = False
                Case modDEPGlobals.gScanType.Telxon
                    InitTelxonSettings()
                Case Else
                    tmrTickerLoad.Enabled = False
                    chkAutoLoad.Visible = False
                    btnTelxon.Visible = False
            End Select

            lblVersion.Text = "Version: " & Me.ProductVersion
            RdoSelectAll.Select()
            StrMessage("Settings loaded.", 0)

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
            Return False
        End Try

    End Function

#End Region

#Region "UI Load/Refresh"
    Private Function RefreshUI() As Boolean
        Try
            StrMessage("", 0)
            LoadGrid()
            Try

                ' Grace period: export stays enabled until 60 days past DateToExpire. With
                ' DateToExpire one day before today only the recommendation shows; 61 days past
                ' it, the upgrade is required and export is disabled.
                Dim dteEstDaysUsed As Date = DateAdd(DateInterval.Day, 60, DateToExpire)

                If dteEstDaysUsed < Today Then
                    MsgBox("Upgrade required. Please contact your host for details on updating. " & vbNewLine & "www.SELTAVOSoftware.com", MsgBoxStyle.OkOnly, gstrAppName & " - Update Required")
                    Me.btnExport.Enabled = False
                ElseIf DateToExpire < Today Then
                    MsgBox("It's recommended that you update your version. Please contact your host for details on updating. " & vbNewLine & "www.SELTAVOSoftware.com", MsgBoxStyle.OkOnly, gstrAppName & " - Update Recommended")
                    Me.btnExport.Enabled = True
                Else
                    Me.btnExport.Enabled = True
                End If
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            ' A database whose files cannot be loaded is replaced by a new one before the data
            ' areas are refreshed.
            If Not ObjSettings.ObjDatabase.LoadFilesFromDB() Then
                ObjSettings.ObjDatabase.CreateNewDatabase()
            End If

            RefreshItemUI()
            RefreshCustUI()
            RefreshScanUI()
            RefreshPriceUI()
            RefreshDOUI()


            ' Repeats the scan-type setup so the timer and buttons match the current settings
            ' every time the UI is refreshed.
            If ObjSettings.IntScanType = gScanType.Ticker Then
                tmrTickerLoad.Interval = 10000
                tmrTickerLoad.Enabled = True
                chkAutoLoad.Visible = True
                btnTelxon.Visible = False
            ElseIf ObjSettings.IntScanType = gScanType.Telxon Then
                tmrTickerLoad.Enabled = False
                chkAutoLoad.Visible = False
                btnTelxon.Visible = True
            Else
                tmrTickerLoad.Enabled = False
                chkAutoLoad.Visible = False
                btnTelxon.Visible = False
            End If


            StrMessage("", 0)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebinds the grid to the orders table, hides the internal columns and sets each row's Send
    ''' box from its Selected value.
    ''' </summary>
    Private Function LoadGrid() As Boolean
        Try
            ' A failed load is reported but the grid is still bound to whatever table the orders
            ' object holds.
            If Not MobjSQLOrders.LoadCurrentOrders() Then StrMessage("Couldn't load orders", 1)
            dgOrders.DataSource = MobjSQLOrders.Dt

            dgOrders.Columns("Selected").Visible = False
            dgOrders.Columns("Created").Visible = False
            dgOrders.Columns("Type").Visible = False

            ' The Send checkbox mirrors the "Selected" value: "1" shows as checked, anything else
            ' as unchecked. Hold and send handlers compare the cell with the string "true", which a
            ' Boolean True equals; Mono draws only a Boolean value as a checked box.
            For intCnt As Integer = 0 To dgOrders.Rows.Count - 1
                If dgOrders.Rows(intCnt).Cells("Selected").Value = "1" Then
                    dgOrders.Rows(intCnt).Cells("Send").Value = True
                Else
                    dgOrders.Rows(intCnt).Cells("Send").Value = False
                End If
            Next

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shows status text raised by the orders object in the instruction label.
    ''' </summary>
    Private Sub MobjSQLOrders_DisplayUIMessage(pstrMessage As String) Handles MobjSQLOrders.DisplayUIMessage
        Try
            lblInst.Text = pstrMessage
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 0)
        End Try
    End Sub
#End Region

    Private Sub DgOrders_Enter(sender As Object, e As EventArgs) Handles dgOrders.Enter
        Try
            StrMessage("", 0)
            ' With no rows there is nothing to select, so SelectOrder is not called.
            If dgOrders.Rows.Count = 0 Then Exit Sub
            If Not SelectOrder() Then Throw New Exception(mstrError)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    Private Sub DgOrders_KeyDown(sender As Object, e As KeyEventArgs) Handles dgOrders.KeyDown
        Try
            Try
                Select Case e.KeyCode
                    Case Keys.Enter, Keys.Space
                        If Not SelectOrder() Then Throw New Exception(mstrError)
                        ' Enter or Space toggles the same way as a click: a checked order is held,
                        ' otherwise it is sent, unless it has no lines.
                        If dgOrders.Rows(mintSelOrderRow).Cells(0).Value = "true" Then
                            HoldOrder()
                        ElseIf dgOrders.Rows(mintSelOrderRow).Cells("LineCnt").Value.ToString = "0" Then
                            MsgBox("Add items to order before sending")
                        Else
                            CompleteOrder()
                        End If
                End Select
            Catch ex As Exception
                ' Rethrows only the message, which the outer handler shows in a message box at
                ' level 0.
                Throw New Exception(ex.Message)
            End Try
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 0)
        End Try
    End Sub

    Private Sub DgOrders_MouseUp(sender As Object, e As MouseEventArgs) Handles dgOrders.MouseUp
        Try
            ' Both buttons record the clicked order; a miss or a header click, whose row index is
            ' negative, clears the selection fields.
            If e.Button = MouseButtons.Right Or e.Button = MouseButtons.Left Then
                Dim objHitTest As DataGridView.HitTestInfo = dgOrders.HitTest(e.X, e.Y)
                If objHitTest.RowIndex < 0 Then
                    mstrSelOrderNo = StrNull
                    mintSelOrderRow = -1
                    mintSelOrderCol = -1
                Else
                    ' Cell 5 holds the order number that HoldOrder converts with CInt.
                    mstrSelOrderNo = dgOrders.Rows(objHitTest.RowIndex).Cells(5).Value 'Order No
                    mintSelOrderRow = objHitTest.RowIndex
                    mintSelOrderCol = objHitTest.ColumnIndex

                    ' Only a cell in column 0, the Send box, toggles the order; a right click
                    ' there toggles too.
                    If objHitTest.Type = DataGridViewHitTestType.Cell And objHitTest.ColumnIndex = 0 Then
                        If dgOrders.Rows(mintSelOrderRow).Cells(mintSelOrderCol).Value = "true" Then
                            HoldOrder()
                        Else
                            If dgOrders.Rows(mintSelOrderRow).Cells("LineCnt").Value.ToString = "0" Then
                                MsgBox("Add items to order before sending")
                            Else
                                CompleteOrder()
                            End If
                        End If
                    End If
                    ' A right click also selects the row and, on any cell past the Send box, opens
                    ' the order context menu at the pointer.
                    If e.Button = MouseButtons.Right Then
                        dgOrders.Rows(mintSelOrderRow).Selected = True
                        If objHitTest.Type = DataGridViewHitTestType.Cell And objHitTest.ColumnIndex >= 1 Then
                            mnuOrders.Show(dgOrders, New Point(e.X, e.Y))
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the selected order on hold, then reloads the grid so its Send box reflects the stored
    ''' Selected value.
    ''' </summary>
    Private Sub HoldOrder()
        Try

            ' An empty or non-numeric order number makes CInt throw; the Catch reports it through
            ' StrMessage and the grid is not reloaded.
            MobjSQLOrders.PlaceOnHold(CInt(mstrSelOrderNo))

            LoadGrid()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

#End Region

End Class
