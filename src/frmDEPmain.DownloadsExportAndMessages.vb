' Runs the main order screen's host downloads, order sending and file export, and routes status
' text to the label, the notes log and message boxes. Each download function tests the host
' connection first, then runs the matching import; any failure is turned into mstrError and a
' False return. The send and create-file buttons need at least one grid row whose first cell is
' "true". They then check the expiry date, require account activation with one retry, and ask the
' user to confirm before handing off to MobjSQLOrders. The select-all and clear-all radio buttons
' mark every order ready or on hold, then reload the grid.
Imports NorleNo.ClsDatabase
Imports NorleNo.ClsSQLite
Imports System.IO
Imports Microsoft.Win32
Imports WinSCP
Partial Public Class frmDEPmain
    Inherits System.Windows.Forms.Form

    ' New Grid View Columns
    Private Enum EnumGridSQLColumns
        ''' <summary>
        ''' Members are numbered implicitly from 0, so inteColCount equals 10.
        ''' </summary>
        inteColSelect = 0
        inteColStatus
        inteColSlsrep
        inteColCustNo
        inteColCustomer
        inteColOrderID
        inteColOrdered
        inteColType
        inteColLines
        inteColQty
        inteColCount
    End Enum
    Private Enum EnumGridColumns
        ''' <summary>
        ''' Uses the same 0-to-10 numbering as EnumGridSQLColumns. Column 0 is also the cell the
        ''' export handlers compare with "true".
        ''' </summary>
        inteColSend = 0
        inteColStatus
        inteColSR
        inteColCustNo
        inteColCustomer
        inteColOrderNo
        inteColOrdered
        inteColType
        inteColLines
        inteColQty
        inteColCount
    End Enum

    ''' <summary>
    ''' Tests the host connection before importing; on failure mstrError holds the reason and False
    ''' is returned.
    ''' </summary>
    Private Function DownloadClassFileV2() As Boolean

        ' The connection is tested before the import, so an unreachable host reports its error
        ' with the "Failed to connection" prefix instead of failing inside the import.
        Try
            If Not ObjSettings.ObjHostServer.TestFTPConnection() Then
                Throw New Exception("Failed to connection: " & ObjSettings.ObjHostServer.StrError)
            End If

            ' The import reports failure only through its return value, so its StrError is thrown
            ' here and one Catch records every failure path.
            If Not ObjSettings.ObjHostServer.ImportClassFile() Then
                Throw New Exception(ObjSettings.ObjHostServer.StrError)
            End If

            DownloadClassFileV2 = True
        Catch ex As Exception
            ' mstrError is written only on failure, so callers should read it only after a False
            ' return.
            mstrError = ex.Message
            DownloadClassFileV2 = False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same test-then-import pattern as DownloadClassFileV2, for the item file.
    ''' </summary>
    Private Function DownloadItemFileV2() As Boolean

        Try
            If Not ObjSettings.ObjHostServer.TestFTPConnection() Then
                Throw New Exception("Failed to connection: " & ObjSettings.ObjHostServer.StrError)
            End If

            If Not ObjSettings.ObjHostServer.ImportItemFile Then
                Throw New Exception(ObjSettings.ObjHostServer.StrError)
            End If

            DownloadItemFileV2 = True
        Catch ex As Exception
            mstrError = ex.Message
            DownloadItemFileV2 = False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same test-then-import pattern, for the price file.
    ''' </summary>
    Private Function DownloadPriceFileV2() As Boolean

        Try
            If Not ObjSettings.ObjHostServer.TestFTPConnection() Then
                Throw New Exception("Failed to connection: " & ObjSettings.ObjHostServer.StrError)
            End If

            If Not ObjSettings.ObjHostServer.ImportPriceFile() Then
                Throw New Exception(ObjSettings.ObjHostServer.StrError)
            End If

            DownloadPriceFileV2 = True
        Catch ex As Exception
            mstrError = ex.Message
            DownloadPriceFileV2 = False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same test-then-import pattern, for the alternate price file.
    ''' </summary>
    Private Function DownloadAltPriceFileV2() As Boolean
        Try
            If Not ObjSettings.ObjHostServer.TestFTPConnection() Then
                Throw New Exception("Failed to connection: " & ObjSettings.ObjHostServer.StrError)
            End If

            If Not ObjSettings.ObjHostServer.ImportAltPriceFile() Then
                Throw New Exception(ObjSettings.ObjHostServer.StrError)
            End If

            DownloadAltPriceFileV2 = True
        Catch ex As Exception
            mstrError = ex.Message
            DownloadAltPriceFileV2 = False
        End Try
    End Function
    Private Sub BtnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Try

            StrMessage("")

            ' The previous order gets Cleanup before its reference is dropped, so the edit dialog
            ' always starts on a fresh ClsSQLOrder.
            If ObjSettings.ObjSelOrder IsNot Nothing Then
                ObjSettings.ObjSelOrder.Cleanup()
                ObjSettings.ObjSelOrder = Nothing
            End If
            ObjSettings.ObjSelOrder = New ClsSQLOrder

            ' Declared As Object so it can hold either edit form; Dialog_Load_New is then resolved
            ' by late binding at run time.
            Dim frmOrderEdit As Object

            If ObjSettings.BlnOrdEntryV2 Then
                frmOrderEdit = New FrmZALVERIAOrderEdit()
            Else
                frmOrderEdit = New frmDEPOrderEdit()
            End If

            mstrSelOrderNo = ""

            frmOrderEdit.Dialog_Load_New()

            ' Reloads the grid after the dialog closes, so a new order appears; a failed reload
            ' surfaces through mstrError.
            If Not LoadGrid() Then Throw New Exception(mstrError)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click

        Try
            StrMessage("")
            Cursor = Cursors.WaitCursor

            If dgOrders.Rows.Count = 0 Then Throw New Exception("No orders are available.")

            Dim blnPendingOrders As Boolean = False

            ' Only the first cell is compared with the string "true". The loop stops at the first
            ' match, so one checked row is enough.
            For Each vRow As DataGridViewRow In dgOrders.Rows
                If vRow.Cells(0).Value = "true" Then
                    blnPendingOrders = True
                    Exit For
                End If
            Next

            If blnPendingOrders = False Then Throw New Exception("No orders are ready for exporting.")

            Try
                ' If DateToExpire is day D, this branch applies from day D+61 on. A failed device
                ' check then blocks sending. From D+1 to D+60 a failed check only warns and
                ' sending continues.
                If DateAdd(DateInterval.Day, 60, DateToExpire) < Today Then


                    If Not ObjSettings.ObjHostServer.TestDeviceCnnForSend() Then
                        StrMessage("An update is required. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)

                        btnExport.Enabled = False
                        ' Skips the send and RefreshUI but still restores the arrow cursor.
                        GoTo ResetCursor
                    End If

                Else
                    If DateToExpire < Today Then
                        If Not ObjSettings.ObjHostServer.TestDeviceCnnForSend() Then
                            StrMessage("It's recommended that you update your version. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)

                            btnExport.Enabled = True
                        End If
                    Else
                        btnExport.Enabled = True
                    End If
                End If
            Catch ex As Exception
                ' Exceptions from the expiry check are only recorded; the export goes on to
                ' activation.
                mstrError = ex.Message
            End Try


            ' Activation is tried once, then once more only if the user picks Retry. Cancel or a
            ' second failure ends the click without sending.
            If Not ObjSettings.ObjHostServer.ActivateAccount() Then
                If MsgBox("There is a problem with this connection. Verify you have an active internet connection and click Retry to try again. ", vbRetryCancel, "Verify Internet Connection") = vbRetry Then
                    If Not ObjSettings.ObjHostServer.ActivateAccount() Then
                        MsgBox("Verify you have an active account and contact your host for activation support. ", vbInformation, "Verify Active Account")
                        GoTo ResetCursor
                    End If
                Else
                    GoTo ResetCursor
                End If
            End If

            If MsgBox("Are you sure you want to send all selected orders?  No changes can be made to the orders after sending. Click OK to send the orders, Cancel to return without sending.", MsgBoxStyle.OkCancel, gstrAppName & " - Send Orders?") = vbOK Then

                ' SendCurrentOrders works from the database state set by ReadyToSend, not from
                ' this loop.
                If Not MobjSQLOrders.SendCurrentOrders() Then
                    StrMessage("Couldn't send orders", 1)
                    MsgBox("Orders FAILED TO SEND.", vbInformation, "CALRODOR Express - SEND FAILED")
                Else
                    MsgBox("Orders sent successfully and have been moved to history.", vbInformation, "CALRODOR Express - Orders Sent")
                    ' The counter is advanced and saved only after a successful send, so a failed
                    ' send leaves it unchanged.
                    ObjSettings.StrRCVCode += 1
                    ObjSettings.SaveModeSettings()
                    ' Checking RdoClearAll raises its CheckedChanged handler, which puts every
                    ' remaining order on hold and reloads the grid. If it is already checked, no
                    ' event fires.
                    RdoClearAll.Select()
                End If

            End If
            RefreshUI()
ResetCursor:
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
            ' Any unexpected error also marks the connection as down, whatever its cause.
            DisplayCnnStatus(False)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same gating as BtnExport_Click, but every block becomes an exception. The Catch
    ''' therefore shows a message box and marks the connection down instead of jumping to a label.
    ''' </summary>
    Private Sub BtnCreateFileOnly_Click(sender As Object, e As EventArgs) Handles btnCreateFileOnly.Click

        Try
            StrMessage("")
            Cursor = Cursors.WaitCursor
            If dgOrders.Rows.Count = 0 Then
                Throw New Exception("No orders are available.")
            Else
                Dim blnPendingOrders As Boolean = False
                For Each vRow As DataGridViewRow In dgOrders.Rows
                    If vRow.Cells(0).Value = "true" Then
                        blnPendingOrders = True
                        Exit For
                    End If
                Next
                If blnPendingOrders = False Then
                    Throw New Exception("No orders are sected, check off orders to include in the file.")
                Else
                    Try
                        ' Past the 60-day grace window, a failed device check aborts file
                        ' creation.
                        If DateAdd(DateInterval.Day, 60, DateToExpire) < Today Then
                            If Not ObjSettings.ObjHostServer.TestDeviceCnnForSend() Then
                                btnExport.Enabled = False

                                Throw New Exception("An update is required. Update your version from the Host Connection screen or contact your host for more details on updating. ")
                            End If
                        Else
                            If DateToExpire < Today Then
                                If Not ObjSettings.ObjHostServer.TestDeviceCnnForSend() Then
                                    StrMessage("It's recommended that you update your version. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)

                                    btnExport.Enabled = True
                                End If
                            Else
                                btnExport.Enabled = True
                            End If
                        End If
                    Catch ex As Exception
                        ' Rethrowing here means any failure during the expiry check stops file
                        ' creation, unlike the send handler, which logs and continues.
                        Throw New Exception(ex.Message)
                    End Try

                    If Not ObjSettings.ObjHostServer.ActivateAccount() Then
                        If MsgBox("There is a problem with this connection. Verify you have an active internet connection and click Retry to try again. ", vbRetryCancel, "Verify Internet Connection") = vbRetry Then
                            If Not ObjSettings.ObjHostServer.ActivateAccount() Then
                                ' Both the Cancel and the failed-retry paths end with the same
                                ' activation message.
                                Throw New Exception("Verify you have an active account and contact your host for activation support. ")
                            End If
                        Else
                            Throw New Exception("Verify you have an active account and contact your host for activation support. ")
                        End If
                    End If

                    If MsgBox("Are you sure you want to create file for all selected orders?  Click OK to create the file, Cancel to exit.", MsgBoxStyle.OkCancel, gstrAppName & " - Create File?") = vbOK Then
                        If Not MobjSQLOrders.CreateFileForCurrentOrders() Then
                            StrMessage("Couldn't create file", 1)
                        Else
                            MsgBox("File created successfully.", vbInformation, "CALRODOR Express - File Created")
                            ' File creation advances and saves the same counter as a send, but it
                            ' leaves the grid selection as it is.
                            ObjSettings.StrRCVCode += 1
                            ObjSettings.SaveModeSettings()
                        End If
                    End If
                End If
            End If

            RefreshUI()
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
            DisplayCnnStatus(False)
        End Try


    End Sub

    ''' <summary>
    ''' Replaces the notes log with ObjSettings instance counters and the database connection log,
    ''' then builds the order line indexes on every click.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        rtbNotes.Text = ""
        rtbNotes.Text += "Customer Instances:" & ObjSettings.intCustInstance & vbNewLine
        rtbNotes.Text += "Class Instances:" & ObjSettings.intClassInstance & vbNewLine
        rtbNotes.Text += "Product Instances:" & ObjSettings.intItemInstance & vbNewLine
        rtbNotes.Text += "UPC Instances:" & ObjSettings.intUPCInstance & vbNewLine
        rtbNotes.Text += "Price Instances:" & ObjSettings.intPriceInstance & vbNewLine
        rtbNotes.Text += "Order Instances:" & ObjSettings.intOrderInstance & vbNewLine
        rtbNotes.Text += "Order Lines Instances:" & ObjSettings.intOrdLinesInstance & vbNewLine
        rtbNotes.Text += "Selected Items Instances:" & ObjSettings.intSelItemsInstance & vbNewLine
        rtbNotes.Text += "Selected Item Instances:" & ObjSettings.intSelItemInstance & vbNewLine
        rtbNotes.Text += "Auth Instances:" & ObjSettings.intAuthServerInstance & vbNewLine
        rtbNotes.Text += "Event Log Instances:" & ObjSettings.intEventLogInstance & vbNewLine
        rtbNotes.Text += "10 Key form Instances:" & ObjSettings.intFrm10KeyInstance & vbNewLine
        rtbNotes.Text += "**********************************" & vbNewLine

        rtbNotes.Text += ObjSettings.strDBCnnLog & vbNewLine
        ObjSettings.ObjDatabase.CreateOrderLineIndexes()
    End Sub
    Private Sub InitLog()

        Try
            ' Assigning instead of appending starts the log over, so this must run before other
            ' startup steps that append.
            rtbNotes.Text = "Welcome to CALRODOR Express" & vbNewLine
            rtbNotes.Text += ObjSettings.ScreenResolution & vbNewLine
            rtbNotes.Text += ObjSettings.Orientation & vbNewLine
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try

    End Sub
    ''' <summary>
    ''' Puts the text in lblInst and appends it to rtbNotes. Any positive pintColor turns the label
    ''' red and adds the "Error : " prefix. Blank text still clears the label but is not logged,
    ''' which is how StrMessage("") resets the status.
    ''' </summary>
    Private Sub StrMessage(pstrMessage As String, Optional pintColor As Integer = 0)

        Dim vColor As Color

        vColor = Color.Black

        lblInst.Text = pstrMessage

        If pintColor > 0 Then

            vColor = Color.Red

            If pstrMessage.Trim.Length > 0 Then
                ' A failure to append is swallowed, so reporting a message can never raise an
                ' error of its own.
                Try

                    rtbNotes.Text += "Error : " & pstrMessage & vbNewLine

                Catch ex As Exception

                End Try
            End If
        Else

            If pstrMessage.Trim.Length > 0 Then
                Try

                    rtbNotes.Text += pstrMessage & vbNewLine

                Catch ex As Exception

                End Try
            End If
        End If
        lblInst.ForeColor = vColor
    End Sub
    ''' <summary>
    ''' Blank text shows nothing. Otherwise it shows a modal box whose title depends on pintColor,
    ''' then logs like StrMessage. lblInst is not touched.
    ''' </summary>
    Private Sub StrMessageBox(pstrMessage As String, Optional pintColor As Integer = 0)


        If pstrMessage.Trim().Length <= 0 Then
            Exit Sub
        End If
        If pintColor > 0 Then
            MsgBox(pstrMessage, vbInformation, "CALRODOR Express - Error")
            Try
                rtbNotes.Text += "Error : " & pstrMessage & vbNewLine
            Catch ex As Exception
                ' Failed to log
            End Try
        Else
            MsgBox(pstrMessage, vbInformation, "CALRODOR Express - Message")
            Try
                rtbNotes.Text += pstrMessage & vbNewLine
            Catch ex As Exception
                ' Failed to log
            End Try
        End If
    End Sub
    Private Sub InitTabletEvents()

        Try
            rtbNotes.Text += "Initializing Tablet Functions..." & vbNewLine


            If ObjSettings.BlnScreenRotate Then
                ' Every call adds another subscription to this shared system event, so running it
                ' twice would log each rotation twice.
                AddHandler SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
            Else
                rtbNotes.Text += "...Screen rotation is turned off." & vbNewLine
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        Dim vPx As Rectangle
        vPx = Screen.GetBounds(Screen.PrimaryScreen.Bounds)
        ' The logged value comes from ObjSettings.Orientation, read at the time the event fires.
        rtbNotes.Text += "Screen Rotation Detected: " & ObjSettings.Orientation & vbNewLine
    End Sub
    Private Sub InitTickerSettings()

        Try


            If ObjSettings.BlnDisplayTicker = True Then
                StrMessage("Loading ... Display ticker is on")
                ' A 50 ms interval gives 20 ticks per second while the ticker is on.
                tmrTicker.Interval = 50 'Milliseconds
                tmrTicker.Enabled = True
            Else
                tmrTicker.Enabled = False
            End If


        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub InitTelxonSettings()

        Try
            ' Only makes the import button visible; nothing else is configured.
            btnTelxon.Visible = True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub BtnTelxon_Click(sender As Object, e As EventArgs) Handles btnTelxon.Click

        Try
            StrMessage("")
            Dim vImport As FrmDEPTelxonImport
            vImport = New FrmDEPTelxonImport

            ' The import dialog is modal, so the grid reload below runs only after it closes.
            vImport.ShowDialog()

            If Not LoadGrid() Then Throw New Exception(mstrError)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Sub LabelsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LabelsToolStripMenuItem.Click
        Dim vLabels As diaDEPLabels

        vLabels = New diaDEPLabels
        ' The dialog is modal, and the screen is refreshed after it closes.
        vLabels.ShowDialog()
        RefreshUI()
    End Sub

    ' Display ItemCount
    Private Sub LblItemCnt_DoubleClick(sender As Object, e As EventArgs) Handles lblItemCnt.DoubleClick

        ' Each double-click alternates. When the flag is True the item file's line count is shown,
        ' otherwise the class file's. The flag then flips, so the next click shows the other
        ' count.
        If mblnDisplayItemCount = True Then
            lblItemCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrItemFile).IntLines
        Else
            lblItemCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrClassFile).IntLines
        End If
        mblnDisplayItemCount = Not mblnDisplayItemCount

    End Sub

    ' Checkbox for sending
    Private Sub RdoSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles RdoSelectAll.CheckedChanged

        ' CheckedChanged also fires on uncheck; only the checking transition acts.
        If Not RdoSelectAll.Checked Then Exit Sub
        Try
            Dim strOrderNos As String

            For inteCount As Integer = 0 To dgOrders.Rows.Count - 1

                strOrderNos = dgOrders.Rows(inteCount).Cells("OrderId").Value.ToString()

                ' Rows whose LineCnt is "0" are skipped with one message box each, so three empty
                ' orders give three boxes. Other rows get Selected "1" and Send "true" and are
                ' marked ready in the database.
                If dgOrders.Rows(inteCount).Cells("LineCnt").Value.ToString() = "0" Then
                    MsgBox("Add items to order before sending")
                Else
                    dgOrders.Rows(inteCount).Cells("Selected").Value = "1"
                    dgOrders.Rows(inteCount).Cells("Send").Value = "true"
                    ' A non-numeric OrderId makes CInt throw. Rows before it have already been
                    ' marked, and the rest of the loop is skipped.
                    MobjSQLOrders.ReadyToSend(CInt(strOrderNos))
                End If

            Next inteCount

            ' The grid is reloaded from the database, so the cell values set above are replaced;
            ' LoadGrid's result is ignored here.
            LoadGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub RdoClearAll_CheckedChanged(sender As Object, e As EventArgs) Handles RdoClearAll.CheckedChanged

        ' Like select-all, this acts only when the button becomes checked.
        If Not RdoClearAll.Checked Then Exit Sub
        Try
            Dim strOrderNos As String

            For inteCount As Integer = 0 To dgOrders.Rows.Count - 1
                strOrderNos = dgOrders.Rows(inteCount).Cells("OrderId").Value.ToString()
                dgOrders.Rows(inteCount).Cells("Selected").Value = "0"
                dgOrders.Rows(inteCount).Cells("Send").Value = "false"
                ' Every row is placed on hold, whatever its line count, so clearing never raises a
                ' per-row prompt.
                MobjSQLOrders.PlaceOnHold(CInt(strOrderNos))
            Next inteCount
            LoadGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub DgOrders_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgOrders.CellContentClick

    End Sub

    ''' <summary>
    ''' Opens the second label dialog modally and refreshes the screen afterwards.
    ''' </summary>
    Private Sub DymoPrinterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DymoPrinterToolStripMenuItem.Click
        Dim vLabels As DiaDymoLabels

        vLabels = New DiaDymoLabels
        vLabels.ShowDialog()
        RefreshUI()
    End Sub
End Class
