' Handles the main form's order actions, menus and data-file downloads. Edit, delete and
' mark-ready all act on the order number held in mstrSelOrderNo, which SelectOrder sets from the
' grid's current cell or a right-click sets; after a change the grid is reloaded and FindOrder
' reselects the order by number. Menu items either open modal settings dialogs and then call
' RefreshUI, or open help PDFs with a local fallback. Downloads first pass the FTP connection test
' in RefreshCnn and then load each data file; the customer path ties into RefreshCustUI, which can
' start one automatic load. Errors are kept in mstrError and shown through StrMessage or
' StrMessageBox.
Imports System.IO

Partial Public Class frmDEPmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so MobjHost_UpdateCustomerUI can handle its UpdateCustomerUI event;
    ''' InternalLoadCusts uses it to import the downloaded customer file.
    ''' </summary>
    Private WithEvents MobjHost As ClsSELTAVOHostServer2 'has common methods for data file loading and sending and receiving order files
    ''' <summary>
    ''' Order store used to mark an order ready to send and to delete one; both calls act on
    ''' mstrSelOrderNo.
    ''' </summary>
    Private WithEvents MobjSQLOrders As ClsSQLOrders

    ''' <summary>
    ''' call this to label the last opened order as ready to send
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CompleteOrder()
        Try

            ' The grid is reloaded after the status change so the order's new state shows; a
            ' failure leaves its text in mstrError and shows it at level 1.
            MobjSQLOrders.ReadyToSend(mstrSelOrderNo)
            LoadGrid()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Try
            StrMessage("", 0)

            Dim intCopyOrderNumber As Integer
            ' Reserves the next order number, padded to six digits with zeros: for example, a last
            ' number of 41 gives 42, then "    42", then "000042".
            intCopyOrderNumber = ObjSettings.IntLastOrderNumber + 1
            Dim strOrderNumber As String
            strOrderNumber = intCopyOrderNumber.ToString.PadLeft(6).Replace(" ", "0")

            StrMessage("not available yet", 0)
            LoadGrid()
            ' The raised counter is stored and saved on every successful pass, so each click uses
            ' up one number.
            ObjSettings.IntLastOrderNumber = intCopyOrderNumber
            ObjSettings.SaveDACordSettings()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
        Try
            StrMessage("", 0)
            ' Declared as Object so either edit form can be called late-bound through Dialog_Load;
            ' the BlnOrdEntryV2 setting picks which one.
            Dim dialog As Object = Nothing
            If ObjSettings.BlnOrdEntryV2 Then
                dialog = New FrmZALVERIAOrderEdit
            Else
                dialog = New frmDEPOrderEdit
            End If

            ' Unlike BtnEdit, this path does not call SelectOrder. It edits the order that the
            ' right-click set in mstrSelOrderNo, and it stops if that order cannot be loaded.
            If ObjSettings.ObjSelOrder IsNot Nothing Then
                ObjSettings.ObjSelOrder.Cleanup()
                ObjSettings.ObjSelOrder = Nothing
            End If
            ' Any order object left from an earlier edit is cleaned up first, so
            ' ObjSettings.ObjSelOrder holds only the order being edited now.
            ObjSettings.ObjSelOrder = New ClsSQLOrder

            If Not ObjSettings.ObjSelOrder.LoadOrder(mstrSelOrderNo) Then Throw New Exception(ObjSettings.ObjSelOrder.StrError)
            ' Dialog_Load runs the edit form for this order number, and the form is disposed as
            ' soon as it returns.
            dialog.Dialog_Load(mstrSelOrderNo)
            dialog.Dispose()
            dialog = Nothing
            ' Reloading can move rows, so FindOrder reselects the edited order by its number
            ' rather than by its old row index.
            If Not LoadGrid() Then Throw New Exception(mstrError)
            FindOrder(mstrSelOrderNo)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes whatever order mstrSelOrderNo names from the last selection or right-click, then
    ''' reloads the grid; unlike the edit handlers, it does not clear the status message first.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            MobjSQLOrders.DeleteOrder(mstrSelOrderNo)
            LoadGrid()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Takes the same steps as the context-menu edit, but first takes the order from the grid's
    ''' current cell through SelectOrder, and it shows errors in a message box instead of the status
    ''' line.
    ''' </summary>
    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        Try
            StrMessage("", 0)
            If Not SelectOrder() Then Throw New Exception(mstrError)
            Dim dialog As Object = Nothing
            If ObjSettings.BlnOrdEntryV2 Then
                dialog = New FrmZALVERIAOrderEdit
            Else
                dialog = New frmDEPOrderEdit
            End If

            If ObjSettings.ObjSelOrder IsNot Nothing Then
                ObjSettings.ObjSelOrder.Cleanup()
                ObjSettings.ObjSelOrder = Nothing
            End If
            ObjSettings.ObjSelOrder = New ClsSQLOrder
            If Not ObjSettings.ObjSelOrder.LoadOrder(mstrSelOrderNo) Then Throw New Exception(ObjSettings.ObjSelOrder.StrError)

            dialog.Dialog_Load(mstrSelOrderNo)
            dialog.Dispose()
            dialog = Nothing
            If Not LoadGrid() Then Throw New Exception(mstrError)
            FindOrder(mstrSelOrderNo)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False with the reason in mstrError when the grid is empty or has no current cell, so
    ''' callers can throw mstrError directly.
    ''' </summary>
    Private Function SelectOrder() As Boolean
        Try
            ' With no earlier selection, the last row is the default (10 rows give 9; an empty
            ' grid gives -1). The current cell's row overwrites it whenever there is one.
            If mintSelOrderRow < 0 Then mintSelOrderRow = dgOrders.Rows.Count - 1
            Dim lint As Integer = dgOrders.CurrentCellAddress.Y
            ' Both checks give the same message: the grid has no rows, or it has rows but no
            ' current cell, so Y is -1.
            If dgOrders.Rows.Count = 0 Then Throw New Exception("There are no orders to edit.")
            If lint < 0 Then Throw New Exception("There are no orders to edit.")
            If lint >= 0 Then
                mintSelOrderRow = lint
                ' Column 5 holds the order number; if the grid layout moves that column, this
                ' reads the wrong value.
                mintSelOrderCol = 5 'Change if layout changes
                mstrSelOrderNo = dgOrders.Rows.Item(mintSelOrderRow).Cells(mintSelOrderCol).Value
            End If
            ' The bounds check keeps the Selected assignment inside the grid's rows.
            If mintSelOrderRow >= 0 And mintSelOrderRow < dgOrders.Rows.Count Then
                dgOrders.Rows(mintSelOrderRow).Selected = True
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Compares each row's OrderID cell to the given number. A matching row is selected and becomes
    ''' the stored selection. With several matches, the last one stays in mintSelOrderRow; with
    ''' none, the stored selection is unchanged and True is still returned.
    ''' </summary>
    Private Function FindOrder(ByVal pstrSelOrderNo As String) As Boolean
        Try
            For lintCount As Integer = 0 To dgOrders.Rows.Count - 1
                If dgOrders.Rows.Item(lintCount).Cells("OrderID").Value = pstrSelOrderNo Then
                    mstrSelOrderNo = pstrSelOrderNo
                    mintSelOrderRow = lintCount
                    dgOrders.Rows(mintSelOrderRow).Selected = True
                End If
            Next

            Return True
        Catch ex As Exception
            ' Errors go to the status line at level 0 and are not kept in mstrError.
            StrMessage(ex.Message, 0)
            Return False
        End Try
    End Function
#Region "Menu handlers - all of these are in main tabs in FREE and PRO"
    ''' <summary>
    ''' Each handler in this group shows its dialog modally and then calls RefreshUI, so settings
    ''' changed in the dialog appear on the main form once it closes.
    ''' </summary>
    Private Sub HostConnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HostConnectToolStripMenuItem.Click

        Dim frm As New FrmDEPHost
        frm.ShowDialog()
        RefreshUI()
    End Sub
    Private Sub CollectionDeviceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollectionDeviceToolStripMenuItem.Click

        Dim frm As New FrmDEPCollection
        frm.ShowDialog()
        RefreshUI()
    End Sub

    Private Sub ModeSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModeSettingsToolStripMenuItem.Click

        Dim frm As New FrmDEPMode
        frm.ShowDialog()
        RefreshUI()

    End Sub
    Private Sub ViewHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewHistoryToolStripMenuItem.Click

        Dim frm As New FrmDEPHistory
        frm.ShowDialog()
        RefreshUI()
    End Sub
    Private Sub ViewTemplatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewTemplatesToolStripMenuItem.Click

        Dim frm As New FrmDEPTemplates
        frm.ShowDialog()
        RefreshUI()
    End Sub

    Private Sub InitialSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InitialSettingsToolStripMenuItem.Click
        Dim frm As New FrmDEPInitialSettings
        ' Set before ShowDialog, so the value is already in place when the settings form opens.
        frm.mblnComingFromMain = True
        frm.ShowDialog()
        RefreshUI()
    End Sub

    Private Sub PassthroughToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PassthroughToolStripMenuItem.Click

        Dim frm As New FrmDEPPassthrough
        frm.ShowDialog()
        RefreshUI()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click

        ' The version text comes from gstrVersion.
        MsgBox("CALRODOR Express with Pricing" & vbNewLine &
               "Version " & gstrVersion,
               vbInformation, "CALRODOR Express - About")

    End Sub

    Private Sub GettingStartedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GettingStartedToolStripMenuItem.Click
        Try
            ' Local copy under the install path, opened only when opening the support-path file
            ' throws.
            Dim lstrFilename As String = ObjSettings.StrInstallPath & "DEPHelp\DEPStart.pdf"
            ' Replace changes the path only if gstrSupportPath contains "Start.pdf". For example,
            ' "...\Start.pdf" becomes "...\ZALVERIA-Start.pdf".
            Dim lstrFilenameZALVERIA As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-Start.pdf")
            ' Process.Start opens the file with its associated program. Any exception here, such
            ' as a missing file, falls through to the local copy.
            Try
                System.Diagnostics.Process.Start(lstrFilenameZALVERIA)
            Catch ex As Exception
                mstrError = ex.Message
                If File.Exists(lstrFilename) Then
                    System.Diagnostics.Process.Start(lstrFilename)
                Else
                    ' Thrown to the outer Catch, which resets the cursor and shows the message at
                    ' level 1.
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same two-step fallback as Getting Started, with its own pair of file names.
    ''' </summary>
    Private Sub NewOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewOrderToolStripMenuItem.Click
        Try
            Dim lstrFilename As String = ObjSettings.StrInstallPath & "DEPHelp\DEPNewOrder.pdf"
            ' With "...\Start.pdf" this gives "...\ZALVERIA-NewOrder.pdf"; when gstrSupportPath
            ' lacks "Start.pdf", the path is left as it is.
            Dim lstrFilenameZALVERIA As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-NewOrder.pdf")
            Try
                System.Diagnostics.Process.Start(lstrFilenameZALVERIA)
            Catch ex As Exception
                mstrError = ex.Message
                If File.Exists(lstrFilename) Then
                    System.Diagnostics.Process.Start(lstrFilename)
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

    ''' <summary>
    ''' Same support-path-then-local pattern as the other help handlers; only the file names differ.
    ''' </summary>
    Private Sub CreditRequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreditRequestToolStripMenuItem.Click
        Try
            Dim lstrFilename As String = ObjSettings.StrInstallPath & "DEPHelp\DEPNewCredit.pdf"
            Dim lstrFilenameZALVERIA As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-NewCredit.pdf")
            Try
                System.Diagnostics.Process.Start(lstrFilenameZALVERIA)
            Catch ex As Exception
                mstrError = ex.Message
                If File.Exists(lstrFilename) Then
                    System.Diagnostics.Process.Start(lstrFilename)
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

    Private Sub PrebookOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrebookOrderToolStripMenuItem.Click
        Try
            Dim lstrFilename As String = ObjSettings.StrInstallPath & "DEPHelp\DEPNewPrebook.pdf"
            Dim lstrFilenameZALVERIA As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-NewPrebook.pdf")
            Try
                System.Diagnostics.Process.Start(lstrFilenameZALVERIA)
            Catch ex As Exception
                mstrError = ex.Message
                If File.Exists(lstrFilename) Then
                    System.Diagnostics.Process.Start(lstrFilename)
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

    Private Sub LabelBatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LabelBatchToolStripMenuItem.Click
        Try
            Dim lstrFilename As String = ObjSettings.StrInstallPath & "DEPHelp\DEPNewLabels.pdf"
            Dim lstrFilenameZALVERIA As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-NewLabels.pdf")
            Try
                System.Diagnostics.Process.Start(lstrFilenameZALVERIA)
            Catch ex As Exception
                mstrError = ex.Message
                If File.Exists(lstrFilename) Then
                    System.Diagnostics.Process.Start(lstrFilename)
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

    ''' <summary>
    ''' Last of the help handlers; a missing local file ends in the "not installed" message like the
    ''' others.
    ''' </summary>
    Private Sub RetailInventoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RetailInventoryToolStripMenuItem.Click
        Try
            Dim lstrFilename As String = ObjSettings.StrInstallPath & "DEPHelp\DEPNewRetailInv.pdf"
            Dim lstrFilenameZALVERIA As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-NewRetailInv.pdf")
            Try
                System.Diagnostics.Process.Start(lstrFilenameZALVERIA)
            Catch ex As Exception
                mstrError = ex.Message
                If File.Exists(lstrFilename) Then
                    System.Diagnostics.Process.Start(lstrFilename)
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


#End Region
#Region "Connect"

    ''' <summary>
    ''' On failure, mblnDebug is turned on and the error is logged with code 500 before the box is
    ''' shown; Finally puts the cursor back in both cases.
    ''' </summary>
    Private Sub BtnTestCnn_Click(sender As Object, e As EventArgs) Handles btnTestCnn.Click

        Try
            StrMessage("", 0)
            btnTestCnn.Cursor = Cursors.WaitCursor
            ' RefreshCnn returns False on failure, and the host server's StrError carries the
            ' reason.
            If Not RefreshCnn() Then Throw New Exception(ObjSettings.ObjHostServer.StrError)
            StrMessage("Connection established.", 0)
        Catch ex As Exception
            mblnDebug = True
            mstrError = ex.Message
            StrMessage("Connection could not be established. " & mstrError, 0)
            ObjEvents.WriteToLog(500, "Start - TestCnn : " & mstrError)
            StrMessageBox(mstrError, 1)
        Finally
            btnTestCnn.Cursor = Cursors.Arrow
        End Try

    End Sub
    ''' <summary>
    ''' Tests the FTP connection through the host server object, sets the online and offline icons
    ''' to match, and returns the result. Download paths use it as a gate before any transfer.
    ''' </summary>
    Private Function RefreshCnn() As Boolean
        Try
            If ObjSettings.ObjHostServer.TestFTPConnection Then
                DisplayCnnStatus(True)
                StrMessage(ObjSettings.ObjHostServer.StrMessage, 0)
                Return True
            Else
                DisplayCnnStatus(False)
                StrMessageBox(ObjSettings.ObjHostServer.StrError, 1)
                Return False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Start - RefreshCNN E : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Exactly one of the two icons is visible at a time.
    ''' </summary>
    Private Sub DisplayCnnStatus(ByVal pbln As Boolean)
        Try
            picCnnOnline.Visible = pbln
            picCnnOffline.Visible = Not pbln
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Start - RefreshCNN E : " & mstrError)
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    Private Sub BtnUpdateAll_Click(sender As Object, e As EventArgs) Handles btnUpdateAll.Click
        Try
            ' The Boolean result is not used here, since UpdateAllDATFiles shows its own messages.
            UpdateAllDATFiles()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Downloads each data file in turn: customers, scans, items, classes, pricing and alternate
    ''' pricing. Each step has its own Try, so one failed file does not stop the rest. Returns False
    ''' only when the connection test fails. Failed steps still end with True.
    ''' </summary>
    Private Function UpdateAllDATFiles() As Boolean
        ' Sets the default result; the Return statements below replace it.
        UpdateAllDATFiles = False
        Try
            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If
            StrMessage("Downloading DAT files... please wait.", 0)
            btnUpdateAll.Cursor = Cursors.WaitCursor
            ' The host server's DAT log grows with every download; this update shows its own part.
            Dim lintDATLogStart As Integer = ObjSettings.ObjHostServer.StrDATLog.Length

            Try
                lblPbar.Visible = True
                pbar.Visible = True
                lblPbar.Text = "Customers"
                pbar.Value = 0
                InternalLoadCusts()
            Catch ex As Exception
                StrMessage("*** problem with customer file.", 0)
            End Try
            Try
                lblPbar.Visible = True
                pbar.Visible = True
                lblPbar.Text = "Scans"
                pbar.Value = 0
                InternalLoadScans()
            Catch ex As Exception
                StrMessage("*** problem with scans file.", 0)
            End Try

            '3rd
            Try
                lblPbar.Visible = True
                pbar.Visible = True
                lblPbar.Text = "Items"
                pbar.Value = 0
                InternalLoadItems()
            Catch ex As Exception
                StrMessage("*** problem with item file.", 0)
            End Try

            ' The classes file is downloaded only when this setting is on, after the items, since its
            ' import drops the classes that no item uses.
            If ObjSettings.BlnCALRODORClasses Then
                '4th
                Try
                    lblPbar.Visible = True
                    pbar.Visible = True
                    lblPbar.Text = "Classes"
                    pbar.Value = 0
                    InternalLoadClasses()
                Catch ex As Exception
                    StrMessage("*** problem with classes file.", 0)
                End Try
            End If

            ' Pricing runs only when pricing is shown. The exclude-pricing box skips both the main
            ' and the alternate price file, and a blank alternate filename skips only the
            ' alternate.
            If ObjSettings.BlnShowPricing Then
                '5th
                Try
                    If Not chkExcludePricing.Checked Then
                        lblPbar.Visible = True
                        pbar.Visible = True
                        lblPbar.Text = "Pricing"
                        pbar.Value = 0
                        InternalLoadPrice()

                        If ObjSettings.StrAltPriceFilename.Trim.Length > 0 Then
                            lblPbar.Visible = True
                            pbar.Visible = True
                            lblPbar.Text = "Alternate"
                            pbar.Value = 0
                            InternalLoadAltPrice()
                        End If
                    Else
                        StrMessage("Price file skipped.", 0)
                    End If
                Catch ex As Exception
                    StrMessage("*** problem with price file.", 0)
                End Try

            End If

            StrMessage("DAT files updated.", 0)
            ' The log part is taken before the DO reports run, so anything they add afterwards is
            ' not in the message box.
            Dim lstrMsg As String = ObjSettings.ObjHostServer.StrDATLog.Substring(lintDATLogStart)

            If ObjSettings.BlnCALRODOROffice Then
                Try
                    ' The exclude-pricing box also skips the DO reports.
                    If Not chkExcludePricing.Checked Then
                        InternalLoadDOReports()
                    Else
                        StrMessage("DO files skipped.", 0)
                    End If
                Catch ex As Exception
                    StrMessage("*** problem with do files.", 0)
                End Try
            End If
            StrMessageBox(lstrMsg, 0)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
            Return False
        Finally
            ' Runs even when the connection test throws, so the wait cursor is always cleared.
            btnUpdateAll.Cursor = Cursors.Arrow
        End Try
    End Function

    ''' <summary>
    ''' Flags the customer download and resets the bar before the shared load; the result is not
    ''' checked here.
    ''' </summary>
    Private Sub BtnCustUpdate_Click(sender As Object, e As EventArgs) Handles btnCustUpdate.Click

        mblnDLCustFile = True
        mstrDLMessage = "Customers"
        pbar.Value = 0

        InternalLoadCusts()

    End Sub
    ''' <summary>
    ''' Three gates run in order: connection, download, then import. Each failure marks the
    ''' connection offline, is logged with code 500 and shown, and makes the function return False.
    ''' </summary>
    Private Function InternalLoadCusts() As Boolean
        Try
            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If
            StrMessage("Downloading Customer File...", 0)
            btnCustUpdate.Cursor = Cursors.WaitCursor
            ' DownloadCustFileV2 leaves its reason in mstrError, which is rethrown here; the
            ' import step takes its reason from MobjHost.StrError instead.
            If Not DownloadCustFileV2() Then
                DisplayCnnStatus(False)
                StrMessage("*** Customer Update failed!", 0)
                Throw New Exception(mstrError)
            End If

            If Not MobjHost.ImportCustomerFileNoDL() Then
                DisplayCnnStatus(False)
                StrMessage("***Customer Update Failed!", 0)
                Throw New Exception(MobjHost.StrError)
            End If

            StrMessage("Customer File Updated.", 0)

            ' Counts successful loads; RefreshCustUI auto-loads only while this is still 0.
            mintTries += 1
            DisplayCnnStatus(True)
            btnCustUpdate.Cursor = Cursors.Arrow
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - Customer Update : " & mstrError)
            StrMessageBox(mstrError, 1)
            ' A failure turns off auto-loading, so RefreshCustUI does not retry on its own.
            mblnAutoLoadFiles = False
            btnCustUpdate.Cursor = Cursors.Arrow
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Raised by the host object. The stored file info for the customer file is updated before the
    ''' labels are redrawn, and a failed update shows and then clears the database log.
    ''' </summary>
    Private Sub MobjHost_UpdateCustomerUI() Handles MobjHost.UpdateCustomerUI

        If Not ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrCustFile) Then
            MsgBox(ObjSettings.ObjDatabase.StrLog)
            ObjSettings.ObjDatabase.ClearLog()
        End If
        RefreshCustUI()
    End Sub
    Private Function RefreshCustUI() As Boolean
        Try
            'don't need all of these but for the timebeing to be defensive....
            If Not ObjSettings.ObjDatabase.LoadFilesFromDB Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If

            ' Starts as True, so a missing or unreadable customer entry is treated as out of date.
            Dim lblnCustList As Boolean = True
            Try
                ' Looking up the customer file in the database can throw; the labels then read
                ' "Never" and turn red.
                lblCustDate.Text = ObjSettings.ObjDatabase(ObjSettings.StrCustFile).StrModified
                lblCustCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrCustFile).IntLines
                lblnCustList = Not ObjSettings.ObjDatabase(ObjSettings.StrCustFile).BlnIsCurrent
            Catch ex As Exception
                lblCustDate.Text = "Never"
                lblCustCnt.Text = ""
            End Try

            StrMessage("", 0)

            If lblnCustList Then
                lblCustDate.ForeColor = System.Drawing.Color.Red
                lblCustCnt.ForeColor = System.Drawing.Color.Red


                ' Auto-load happens at most once while the flags stay as they are: a success
                ' raises mintTries above 0, and a failure clears mblnAutoLoadFiles.
                ' mblnAutoLoading stops a nested call during the load from starting a second one.
                If mblnAutoLoadFiles AndAlso Not mblnAutoLoading Then
                    mblnAutoLoading = True
                    If mintTries = 0 Then InternalLoadCusts()
                    mblnAutoLoading = False
                End If

            Else
                lblCustDate.ForeColor = System.Drawing.Color.Green
                lblCustCnt.ForeColor = System.Drawing.Color.Green
            End If
            StrMessage("", 0)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshCustUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Items load first, then classes when enabled. The classes step runs even if items failed, and
    ''' each failure shows its own message box.
    ''' </summary>
    Private Sub BtnItemUpdate_Click(sender As Object, e As EventArgs) Handles btnItemUpdate.Click

        mblnDLItemFile = True
        lblPbar.Visible = True
        lblPbar.Text = "Items"
        pbar.Visible = True
        pbar.Value = 0
        If Not InternalLoadItems() Then
            MsgBox("Items failed to download all data.")
        End If
        If ObjSettings.BlnCALRODORClasses Then
            lblPbar.Visible = True
            mstrDLMessage = "Classes"
            pbar.Value = 0
            If Not InternalLoadClasses() Then
                MsgBox("Classes failed to download all data.")
            End If
        End If

    End Sub
#End Region
End Class
