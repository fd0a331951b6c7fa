' Keeps the form's data panels (items and classes, scans, main and alternate prices, DO history)
' in step with files fetched from a host server and imported into a local database. Each panel
' follows one path: an InternalLoad method checks the connection, downloads the file, and imports
' it through MobjHost. MobjHost's Update…UI events are handled here by recording the file's info,
' reloading its data and calling a Refresh method. That Refresh method reads the stored record's
' modified date, line count and current flag, and colours the panel green or red. mstrError
' carries the last failure text from the download helpers to the loaders. mblnAutoLoadFiles allows
' stale panels to reload themselves and is cleared by any failed item, class, scan or price load,
' while mblnAutoLoading stops a refresh from starting a nested reload.
Partial Public Class frmDEPmain
    Inherits System.Windows.Forms.Form

#Region "Main Class Module Variables"

#End Region

#Region "Item Section"

    ''' <summary>
    ''' Returns True only when the connection check, download and import all succeed. Each failure
    ''' writes a status line and then throws, so the one catch does the logging (event 500), the
    ''' message box, the cursor reset and the clearing of mblnAutoLoadFiles. After that, no refresh
    ''' starts another automatic reload.
    ''' </summary>
    Private Function InternalLoadClasses() As Boolean

        Try

            ' The connection is checked first so neither transfer is tried without one. The same
            ' text goes to the status line here and to a message box through the catch.
            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If

            StrMessage("Downloading Class File...", 0)

            ' The wait cursor is set on btnItemUpdate itself, which the class and item loads
            ' share, and it is put back on both the success and the failure path.
            btnItemUpdate.Cursor = Cursors.WaitCursor
            If Not DownloadClassFileV2() Then
                DisplayCnnStatus(False)
                StrMessage("*** Class Update failed!", 0)
                ' Re-throws whatever text the download step left in mstrError, so that text
                ' reaches the log and the box.
                Throw New Exception(mstrError)
            End If
            ' The import runs only after the download succeeded, and its failure text comes from
            ' MobjHost.StrError rather than mstrError.
            If Not MobjHost.ImportClassFileNoDL() Then
                DisplayCnnStatus(False)
                StrMessage("***Class Update Failed!", 0)
                Throw New Exception(MobjHost.StrError)
            End If
            StrMessage("Class File Updated.", 0)
            ' The connection indicator turns True only here, after both steps passed; each failure
            ' branch sets it False first.
            DisplayCnnStatus(True)
            btnItemUpdate.Cursor = Cursors.Arrow
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - Class Update : " & mstrError)
            StrMessageBox(mstrError, 1)
            btnItemUpdate.Cursor = Cursors.Arrow
            mblnAutoLoadFiles = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as InternalLoadClasses for the item file, with the same status, logging,
    ''' cursor and auto-load handling.
    ''' </summary>
    Private Function InternalLoadItems() As Boolean

        Try
            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If

            StrMessage("Downloading Item File...", 0)

            btnItemUpdate.Cursor = Cursors.WaitCursor
            If Not DownloadItemFileV2() Then
                DisplayCnnStatus(False)
                StrMessage("*** Item Update failed!", 0)
                Throw New Exception(mstrError)
            End If
            If Not MobjHost.ImportItemFileNoDL() Then
                DisplayCnnStatus(False)
                StrMessage("***Item Update Failed!", 0)
                Throw New Exception(MobjHost.StrError)
            End If
            StrMessage("Item File Updated.", 0)
            DisplayCnnStatus(True)
            btnItemUpdate.Cursor = Cursors.Arrow
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - Item Update : " & mstrError)
            StrMessageBox(mstrError, 1)
            btnItemUpdate.Cursor = Cursors.Arrow
            mblnAutoLoadFiles = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reloads the file records and, when BlnCALRODORClasses is on, shows the class line count
    ''' against a zero item count; 35 class lines gives "35/0". A failed LoadFilesFromDB is shown
    ''' and its log cleared, but the method carries on with the records it has.
    ''' </summary>
    Private Function RefreshClassUI() As Boolean
        Try
            ' Processes pending window messages so the form can repaint before the database reads.
            Application.DoEvents()

            If Not ObjSettings.ObjDatabase.LoadFilesFromDB Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If

            If ObjSettings.BlnCALRODORClasses Then
                ' Any exception from the record lookup falls to the outer catch, which logs it and
                ' returns False.
                lblItemCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrClassFile).IntLines & "/0"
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
    ''' Records the class file once its import has run, then redraws the item panel, whose count
    ''' reads the class record too.
    ''' </summary>
    Private Sub MobjHost_UpdateClassUI() Handles MobjHost.UpdateClassUI
        If Not ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrClassFile) Then
            MsgBox(ObjSettings.ObjDatabase.StrLog)
            ObjSettings.ObjDatabase.ClearLog()
        End If
        ObjSettings.ObjDatabase.LoadClassesFromDB()
        RefreshItemUI()
    End Sub

    ''' <summary>
    ''' Records the item file's info, reloads item data and redraws the item panel. A failed
    ''' UpdateFileInfo is shown and its log cleared, but the reload and redraw still run.
    ''' </summary>
    Private Sub MobjHost_UpdateItemUI() Handles MobjHost.UpdateItemUI
        If Not ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrItemFile) Then
            MsgBox(ObjSettings.ObjDatabase.StrLog)
            ObjSettings.ObjDatabase.ClearLog()
        End If
        ObjSettings.ObjDatabase.LoadItemsFromDB()
        RefreshItemUI()
    End Sub

    ''' <summary>
    ''' Redraws the item panel from the stored file records, colours it red when the item file is
    ''' not current, and may start an automatic reload. blnChanged starts True, so if any record
    ''' lookup throws, the panel shows "Never", turns red and counts as stale.
    ''' </summary>
    Private Function RefreshItemUI() As Boolean
        Try
            Dim blnChanged As Boolean
            blnChanged = True

            If Not ObjSettings.ObjDatabase.LoadFilesFromDB() Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If

            StrMessage("", 0)
            Try
                lblItemDate.Text = ObjSettings.ObjDatabase(ObjSettings.StrItemFile).StrModified
                If ObjSettings.BlnCALRODORClasses Then
                    ' With the class option on, the count format depends on the class record. If
                    ' the class file has lines, only the item count shows, such as "1200". If it
                    ' has 0 lines, "0/1200" puts the empty class count beside the item count.
                    If ObjSettings.ObjDatabase(ObjSettings.StrClassFile).IntLines > 0 Then
                        lblItemCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrItemFile).IntLines
                    Else
                        lblItemCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrClassFile).IntLines & "/" & ObjSettings.ObjDatabase(ObjSettings.StrItemFile).IntLines
                    End If
                Else
                    lblItemCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrItemFile).IntLines
                End If
                ' The current flag is read last, so a lookup that throws earlier leaves blnChanged
                ' True.
                blnChanged = Not ObjSettings.ObjDatabase(ObjSettings.StrItemFile).BlnIsCurrent
            Catch ex As Exception
                ' The inner catch only resets the labels; the method still goes on to the
                ' colouring and the auto-load check.
                lblItemDate.Text = "Never"
                lblItemCnt.Text = ""
            End Try

            If blnChanged Then
                lblItemDate.ForeColor = Color.Red
                lblItemCnt.ForeColor = Color.Red
                ' The reload runs from inside the refresh. If it fails, its catch clears
                ' mblnAutoLoadFiles, which ends further automatic attempts. The refresh that the
                ' reload itself triggers does not start another one.
                If mblnAutoLoadFiles AndAlso Not mblnAutoLoading Then
                    mblnAutoLoading = True
                    InternalLoadItems()
                    mblnAutoLoading = False
                End If
            Else
                lblItemDate.ForeColor = Color.Green
                lblItemCnt.ForeColor = Color.Green
            End If

            ' The status line is cleared again because a reload started above may have written to
            ' it.
            StrMessage("", 0)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshItemUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function
#End Region

#Region "Scan Section"
    ''' <summary>
    ''' Shows the progress bar labelled "Scans" and reset to zero before loading. The result of
    ''' InternalLoadScans is not used, because failures are reported inside it.
    ''' </summary>
    Private Sub BtnScansUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanUpdate.Click

        mblnDLScanFile = True
        lblPbar.Visible = True
        lblPbar.Text = "Scans"
        pbar.Visible = True
        pbar.Value = 0
        InternalLoadScans()

    End Sub

    ''' <summary>
    ''' Same sequence as the item loader for the scan file, using btnScanUpdate's cursor.
    ''' </summary>
    Private Function InternalLoadScans() As Boolean

        Try

            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If

            StrMessage("Downloading Scan File...", 0)

            btnScanUpdate.Cursor = Cursors.WaitCursor
            ' DownloadScanFileV2 puts its failure text in mstrError before returning False, and
            ' that text is re-thrown here.
            If Not DownloadScanFileV2() Then
                DisplayCnnStatus(False)
                StrMessage("*** Scan Update failed!", 0)
                Throw New Exception(mstrError)
            End If
            If Not MobjHost.ImportScanFileNoDL Then
                DisplayCnnStatus(False)
                StrMessage("***Scan Update Failed!", 0)
                Throw New Exception(MobjHost.StrError)
            End If

            StrMessage("Scan File Updated.", 0)
            DisplayCnnStatus(True)
            btnScanUpdate.Cursor = Cursors.Arrow
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - Scan Update : " & mstrError)
            StrMessageBox(mstrError, 1)
            btnScanUpdate.Cursor = Cursors.Arrow
            mblnAutoLoadFiles = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records the scan file's info, reloads scans through ObjScans rather than ObjDatabase, then
    ''' redraws the scan panel.
    ''' </summary>
    Private Sub MobjHost_UpdateScanUI() Handles MobjHost.UpdateScanUI
        If Not ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrScanFile) Then
            MsgBox(ObjSettings.ObjDatabase.StrLog)
            ObjSettings.ObjDatabase.ClearLog()
        End If
        ObjSettings.ObjScans.LoadScansFromDB()
        RefreshScanUI()
    End Sub

    ''' <summary>
    ''' Same colouring and auto-load rules as the item panel, for the scan file record. A failed
    ''' LoadFilesFromDB here clears its log without showing it.
    ''' </summary>
    Private Function RefreshScanUI() As Boolean
        Try
            Dim blnChanged As Boolean
            blnChanged = True

            StrMessage("", 0)
            If Not ObjSettings.ObjDatabase.LoadFilesFromDB() Then
                ObjSettings.ObjDatabase.ClearLog()
            End If
            Try
                lblScanDate.Text = ObjSettings.ObjDatabase(ObjSettings.StrScanFile).StrModified
                lblScanCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrScanFile).IntLines
                blnChanged = Not ObjSettings.ObjDatabase(ObjSettings.StrScanFile).BlnIsCurrent
            Catch ex As Exception
                lblScanDate.Text = "Never"
                lblScanCnt.Text = ""
            End Try

            If blnChanged Then
                lblScanDate.ForeColor = Color.Red
                lblScanCnt.ForeColor = Color.Red
                ' The same mblnAutoLoading guard as the item panel stops a nested reload.
                If mblnAutoLoadFiles AndAlso Not mblnAutoLoading Then
                    mblnAutoLoading = True
                    InternalLoadScans()
                    mblnAutoLoading = False
                End If
            Else
                lblScanDate.ForeColor = Color.Green
                lblScanCnt.ForeColor = Color.Green
            End If

            StrMessage("", 0)
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshScanUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function
#End Region

#Region "Price Section"
    ''' <summary>
    ''' Loads the main price file and then, only when the alternate filename is non-blank after
    ''' trimming, the alternate file, resetting the progress bar in between. The alternate load runs
    ''' whatever the main load returned.
    ''' </summary>
    Private Sub BtnPriceUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPriceUpdate.Click

        mblnDLPriceFile = True
        lblPbar.Visible = True
        lblPbar.Text = "Price"
        pbar.Visible = True
        pbar.Value = 0

        InternalLoadPrice()

        If ObjSettings.StrAltPriceFilename.Trim.Length > 0 Then
            lblPbar.Visible = True
            lblPbar.Text = "Alternate"
            pbar.Visible = True
            pbar.Value = 0

            InternalLoadAltPrice()
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as the other loaders for the main price file. An import failure here reports
    ''' only the import and leaves the connection indicator as it was.
    ''' </summary>
    Private Function InternalLoadPrice() As Boolean

        Try

            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If

            StrMessage("Downloading Price File...", 0)

            btnPriceUpdate.Cursor = Cursors.WaitCursor
            If Not DownloadPriceFileV2() Then
                DisplayCnnStatus(False)
                StrMessage("*** Price Update failed!", 0)
                Throw New Exception(mstrError)
            End If
            If Not MobjHost.ImportPriceFileNoDL Then
                StrMessage("***Price Import Failed!", 0)
                Throw New Exception(MobjHost.StrError)
            End If

            StrMessage("Price File Updated.", 0)
            DisplayCnnStatus(True)
            btnPriceUpdate.Cursor = Cursors.Arrow
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - Price Update : " & mstrError)
            StrMessageBox(mstrError, 1)
            btnPriceUpdate.Cursor = Cursors.Arrow
            mblnAutoLoadFiles = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records the main price file's info, reloads the price count, then redraws the price panel.
    ''' </summary>
    Private Sub MobjHost_UpdatePriceUI() Handles MobjHost.UpdatePriceUI
        If Not ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrPriceFilename) Then
            MsgBox(ObjSettings.ObjDatabase.StrLog)
            ObjSettings.ObjDatabase.ClearLog()
        End If
        ObjSettings.ObjDatabase.LoadPriceCountFromDB()
        RefreshPriceUI()
    End Sub

    ''' <summary>
    ''' When BlnShowPricing is on, shows the price controls with the main price record's date and
    ''' count. When it is off, hides them and forces chkExcludePricing checked. blnChanged then
    ''' stays True, so the hidden labels turn red, and InternalLoadPrice still runs if auto-load is
    ''' on.
    ''' </summary>
    Private Function RefreshPriceUI() As Boolean
        Try
            Dim blnChanged As Boolean
            blnChanged = True

            StrMessage("", 0)
            If Not ObjSettings.ObjDatabase.LoadFilesFromDB() Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If

            If ObjSettings.BlnShowPricing Then
                Try
                    chkExcludePricing.Visible = True
                    btnPriceUpdate.Visible = True
                    lblPriceHdr.Visible = True
                    lblPriceDate.Visible = True
                    lblPriceCnt.Visible = True
                    lblPriceDate.Text = ObjSettings.ObjDatabase(ObjSettings.StrPriceFilename).StrModified
                    lblPriceCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrPriceFilename).IntLines
                    blnChanged = Not ObjSettings.ObjDatabase(ObjSettings.StrPriceFilename).BlnIsCurrent
                Catch ex As Exception
                    lblPriceDate.Text = "Never"
                    lblPriceCnt.Text = ""
                End Try
            Else
                ' The box is checked before it is hidden, so pricing stays excluded while the user
                ' cannot see or change it.
                chkExcludePricing.Checked = True
                chkExcludePricing.Visible = False
                btnPriceUpdate.Visible = False
                lblPriceHdr.Visible = False
                lblPriceDate.Visible = False
                lblPriceCnt.Visible = False
            End If

            If blnChanged Then
                lblPriceDate.ForeColor = Color.Red
                lblPriceCnt.ForeColor = Color.Red
                ' The same mblnAutoLoading guard as the item panel stops a nested reload.
                If mblnAutoLoadFiles AndAlso Not mblnAutoLoading Then
                    mblnAutoLoading = True
                    InternalLoadPrice()
                    mblnAutoLoading = False
                End If
            Else
                lblPriceDate.ForeColor = Color.Green
                lblPriceCnt.ForeColor = Color.Green
            End If

            StrMessage("", 0)

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshPriceUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same sequence for the alternate price file. It shares btnPriceUpdate's cursor with the main
    ''' price load.
    ''' </summary>
    Private Function InternalLoadAltPrice() As Boolean

        Try

            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If

            StrMessage("Downloading Alt Price File...", 0)

            btnPriceUpdate.Cursor = Cursors.WaitCursor
            If Not DownloadAltPriceFileV2() Then
                DisplayCnnStatus(False)
                StrMessage("*** Alt Price Update failed!", 0)
                Throw New Exception(mstrError)
            End If
            If Not MobjHost.ImportAltPriceFileNoDL Then
                DisplayCnnStatus(False)
                StrMessage("***Alt Price Update Failed!", 0)
                Throw New Exception(MobjHost.StrError)
            End If

            StrMessage("Alt Price File Updated.", 0)
            DisplayCnnStatus(True)
            btnPriceUpdate.Cursor = Cursors.Arrow
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - Alt Price Update : " & mstrError)
            StrMessageBox(mstrError, 1)
            btnPriceUpdate.Cursor = Cursors.Arrow
            mblnAutoLoadFiles = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' UpdateFileInfo is skipped when no alternate name is set, but the price count reload and the
    ''' redraw always run.
    ''' </summary>
    Private Sub MobjHost_UpdateAltPriceUI() Handles MobjHost.UpdateAltPriceUI
        If ObjSettings.StrAltPriceFilename.Trim.Length > 0 Then
            If Not ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrAltPriceFilename) Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If
        End If
        ObjSettings.ObjDatabase.LoadPriceCountFromDB()
        RefreshAltPriceUI()
    End Sub

    ''' <summary>
    ''' Like RefreshPriceUI, but the count label also shows the alternate file's line count. The
    ''' date, stale state and any automatic reload still come from the main price record, and the
    ''' automatic reload calls InternalLoadPrice.
    ''' </summary>
    Private Function RefreshAltPriceUI() As Boolean
        Try
            Dim blnChanged As Boolean
            blnChanged = True

            StrMessage("", 0)
            If Not ObjSettings.ObjDatabase.LoadFilesFromDB() Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If

            If ObjSettings.BlnShowPricing Then
                Try
                    chkExcludePricing.Visible = True
                    btnPriceUpdate.Visible = True
                    lblPriceHdr.Visible = True
                    lblPriceDate.Visible = True
                    lblPriceCnt.Visible = True

                    lblPriceDate.Text = ObjSettings.ObjDatabase(ObjSettings.StrPriceFilename).StrModified
                    lblPriceCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrPriceFilename).IntLines
                    blnChanged = Not ObjSettings.ObjDatabase(ObjSettings.StrPriceFilename).BlnIsCurrent

                    ' With 500 main lines and 40 alternate lines the label reads "500/40". If the
                    ' alternate lookup throws, the catch replaces both labels with "Never" and "",
                    ' while blnChanged already holds the main record's state.
                    lblPriceCnt.Text = lblPriceCnt.Text & "/" & ObjSettings.ObjDatabase(ObjSettings.StrAltPriceFilename).IntLines
                Catch ex As Exception
                    lblPriceDate.Text = "Never"
                    lblPriceCnt.Text = ""
                End Try
            Else
                chkExcludePricing.Checked = True
                chkExcludePricing.Visible = False
                btnPriceUpdate.Visible = False
                lblPriceHdr.Visible = False
                lblPriceDate.Visible = False
                lblPriceCnt.Visible = False
            End If

            If blnChanged Then
                lblPriceDate.ForeColor = Color.Red
                lblPriceCnt.ForeColor = Color.Red
                If mblnAutoLoadFiles AndAlso Not mblnAutoLoading Then
                    mblnAutoLoading = True
                    InternalLoadPrice()
                    mblnAutoLoading = False
                End If
            Else
                lblPriceDate.ForeColor = Color.Green
                lblPriceCnt.ForeColor = Color.Green
            End If

            StrMessage("", 0)

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshPriceUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function
#End Region

#Region "DO Section"
    ''' <summary>
    ''' The DO load runs only when BlnCALRODOROffice is on; otherwise the user gets a message box.
    ''' </summary>
    Private Sub BtnDOUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDOUpdate.Click
        If ObjSettings.BlnCALRODOROffice Then
            InternalLoadDOReports()
        Else
            StrMessageBox("The DO interface is not turned on.", 0)
        End If
    End Sub

    ''' <summary>
    ''' Imports four DO file sets through ObjHostServer in a fixed order, taking error text from
    ''' StrDOLog. A failure in any of the first three skips the rest and the redraw. This loader
    ''' returns nothing and, in its catch, leaves mblnAutoLoadFiles, the cursor and the connection
    ''' indicator unchanged.
    ''' </summary>
    Private Sub InternalLoadDOReports()

        Try
            If Not RefreshCnn() Then
                StrMessage("Connection could not be established.", 0)
                Throw New Exception("Connection could not be established.")
            End If

            StrMessage("Downloading History Files...", 0)

            ' The flag is checked again here because the automatic path from RefreshDOUI also
            ' calls this method.
            If ObjSettings.BlnCALRODOROffice Then
                If Not ObjSettings.ObjHostServer.ImportDOOGFile() Then
                    Throw New Exception(ObjSettings.ObjHostServer.StrDOLog)
                End If
                If Not ObjSettings.ObjHostServer.ImportDOHotListFiles() Then
                    Throw New Exception(ObjSettings.ObjHostServer.StrDOLog)
                End If
                If Not ObjSettings.ObjHostServer.ImportDOCustHistoryFiles() Then
                    Throw New Exception(ObjSettings.ObjHostServer.StrDOLog)
                End If
                ' A failure or exception from the void file import is swallowed by this inner Try,
                ' so the redraw still runs once the other three imports have succeeded.
                Try
                    If Not ObjSettings.ObjHostServer.ImportDOVoidFiles() Then
                        Throw New Exception(ObjSettings.ObjHostServer.StrDOLog)
                    End If
                Catch ex As Exception

                End Try

                ' The redraw is reached only on the success path; the outer catch skips it.
                RefreshDOUI()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - DO Updates : " & mstrError)
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the DO controls by BlnCALRODOROffice and reads the date, count and current
    ''' flag from the StrDOSRFilename record. Colouring and auto-load run only when that option is
    ''' on, so a hidden DO panel never starts a reload.
    ''' </summary>
    Private Function RefreshDOUI() As Boolean
        Try
            Dim blnChanged As Boolean
            blnChanged = True

            StrMessage("", 0)
            If Not ObjSettings.ObjDatabase.LoadFilesFromDB() Then
                MsgBox(ObjSettings.ObjDatabase.StrLog)
                ObjSettings.ObjDatabase.ClearLog()
            End If

            If ObjSettings.BlnCALRODOROffice Then
                btnDOUpdate.Visible = True
                lblDOHdr.Visible = True
                lblDODate.Visible = True
                lblDOCnt.Visible = True

                Try
                    lblDODate.Text = ObjSettings.ObjDatabase(ObjSettings.StrDOSRFilename).StrModified
                    lblDOCnt.Text = ObjSettings.ObjDatabase(ObjSettings.StrDOSRFilename).IntLines
                    blnChanged = Not ObjSettings.ObjDatabase(ObjSettings.StrDOSRFilename).BlnIsCurrent
                Catch ex As Exception
                    lblDODate.Text = "Never"
                    lblDOCnt.Text = ""
                End Try
            Else
                btnDOUpdate.Visible = False
                lblDOHdr.Visible = False
                lblDODate.Visible = False
                lblDOCnt.Visible = False
            End If

            If ObjSettings.BlnCALRODOROffice Then
                If blnChanged Then
                    ' Because a failed DO load does not clear mblnAutoLoadFiles, only
                    ' mblnAutoLoading stops RefreshDOUI and InternalLoadDOReports from calling
                    ' each other repeatedly. The reload runs before the labels turn red.
                    If mblnAutoLoadFiles AndAlso Not mblnAutoLoading Then
                        mblnAutoLoading = True
                        InternalLoadDOReports()
                        mblnAutoLoading = False
                    End If
                    lblDODate.ForeColor = Color.Red
                    lblDOCnt.ForeColor = Color.Red
                Else
                    lblDODate.ForeColor = Color.Green
                    lblDOCnt.ForeColor = Color.Green
                End If
            End If

            StrMessage("", 0)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ObjEvents.WriteToLog(500, "Summary - RefreshDOUI : " & mstrError)
            StrMessageBox(mstrError, 1)
            Return False
        End Try
    End Function
#End Region

#Region "Download Files - Transfer 2"
    ''' <summary>
    ''' Returns True only when the FTP connection test and the customer file import both succeed.
    ''' Either kind of failure ends in the catch, which stores the text in mstrError for the caller
    ''' to re-throw and returns False.
    ''' </summary>
    Private Function DownloadCustFileV2() As Boolean
        Dim blnRtn As Boolean
        blnRtn = True

        Try
            ' The connection is tested before any transfer.
            If Not ObjSettings.ObjHostServer.TestFTPConnection() Then
                Throw New Exception("Failed to connection: " & ObjSettings.ObjHostServer.StrError)
            End If
            ' An import that returns False is turned into an exception carrying
            ' ObjHostServer.StrError, so reported failures and thrown ones take the same path into
            ' mstrError.
            blnRtn = ObjSettings.ObjHostServer.ImportCustomerFile()

            If Not blnRtn Then
                Throw New Exception(ObjSettings.ObjHostServer.StrError)
            End If

            blnRtn = True
        Catch ex As Exception
            mstrError = ex.Message
            blnRtn = False
        End Try
        Return blnRtn
    End Function

    ''' <summary>
    ''' Same two steps for the scan file. InternalLoadScans relies on mstrError holding this
    ''' method's failure text when it returns False.
    ''' </summary>
    Private Function DownloadScanFileV2() As Boolean
        Dim blnRtn As Boolean
        blnRtn = True

        Try
            If Not ObjSettings.ObjHostServer.TestFTPConnection() Then
                Throw New Exception("Failed to connection: " & ObjSettings.ObjHostServer.StrError)
            End If
            blnRtn = ObjSettings.ObjHostServer.ImportScanFile()
            If Not blnRtn Then
                Throw New Exception(ObjSettings.ObjHostServer.StrError)
            End If

            blnRtn = True
        Catch ex As Exception
            mstrError = ex.Message
            blnRtn = False
        End Try
        Return blnRtn
    End Function


#End Region


End Class
