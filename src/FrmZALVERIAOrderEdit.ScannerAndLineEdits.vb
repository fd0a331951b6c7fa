' Loads scanned barcodes into order lines, clears the source they came from, and opens quantity,
' reason and price dialogs for a clicked grid line. The dump and clear buttons branch on the
' configured scan type: a device on a comm port, a second handheld device, a text file or a CSV
' file. Each receive routine fills mclsBarCodes, runs ProcessScanCodes and then refreshes the
' grid. The mblnAlreadyLoaded flag links dumping and clearing, so reloading, or clearing data not
' yet loaded, asks the user first. Grid MouseDown records the selected row, item and unit in
' fields that the dialogs and the delete button read later; because MouseDown fires before
' CellClick, that selection is already set when CellClick opens a dialog.
Imports System.IO

Partial Public Class FrmZALVERIAOrderEdit
    Inherits System.Windows.Forms.Form

    Private Sub DgLines_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgLines.CellClick
        Try
            ' A negative column index means the row-header column was clicked, which has no column
            ' name to sort or edit by.
            If e.ColumnIndex < 0 Then Exit Sub
            Dim strColName As String = DgLines.Columns(e.ColumnIndex).Name
            ' A negative row index is a column-header click, which re-sorts the grid instead of
            ' opening an editor.
            If e.RowIndex < 0 Then
                Try
                    ' Clicking the header that is already the sort column only flips the
                    ' descending checkbox, so repeated clicks alternate ascending and descending.
                    If strColName = mstrPrevColName Then
                        ChkSortDesc.Checked = Not ChkSortDesc.Checked
                    Else
                        CboSortLinesBy.SelectedItem = strColName

                        ' The combo may refuse a column name it does not list, so the new column
                        ' is remembered as the previous sort column only when the selection
                        ' actually took it.
                        If CboSortLinesBy.SelectedItem = strColName Then
                            mstrPrevColName = strColName
                        End If
                    End If
                Catch ex As Exception
                    ' On failure the combo goes back to the last column that sorted correctly,
                    ' keeping the combo and the grid order in step.
                    CboSortLinesBy.SelectedItem = mstrPrevColName
                    StrMessage("Can't sort by that column.", 0)
                End Try
                Exit Sub
            End If
            Try
                ' Qty and UM both open the quantity dialog, because that dialog edits quantity and
                ' unit together; CR opens the reason dialog, and any other column does nothing.
                Select Case strColName
                    Case "Qty"
                        ShowQtyScreen()
                    Case "CR"
                        ShowEditLineScreen()
                    Case "UM"
                        ShowQtyScreen()
                    Case "Price", "Extended", "Override"
                        ' Price columns open the override dialog only when the settings allow
                        ' price changes; otherwise the click is ignored and no message is shown.
                        If modDEPGlobals.ObjSettings.BlnAllowPriceChg Then
                            ShowPriceScreen()
                        End If
                    Case Else
                        Exit Sub
                End Select
            Catch ex As Exception
                StrMessage("Could not open detail.", 0)
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DgLines_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DgLines.RowsAdded
        ' Recalculates prices whenever rows are added, so totals follow each grid fill without a
        ' separate call.
        UpdatePrices()
    End Sub

    Private Sub BtnScannerClear_Click(sender As Object, e As EventArgs) Handles BtnScannerClear.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' OrElse short-circuits, so after a load no prompt appears; before a load only a Yes
            ' clears, and No or Cancel leave the source untouched.
            If mblnAlreadyLoaded OrElse MsgBox("Items have not been loaded, if items exist on the scanner they will be deleted. Are you sure you would like to clear the scanner?", MsgBoxStyle.YesNoCancel, "CALRODOR Express - Clear Scanner Data?") = MsgBoxResult.Yes Then
                Select Case modDEPGlobals.ObjSettings.IntScanType
                    Case enumScannerTypes.Opticon_1D
                        ' Clear returns False on device errors without throwing, so the False is
                        ' turned into an exception here to reach the shared error report.
                        If Clear() = False Then Throw New Exception(mstrError)
                        ' Device types reset the loaded flag after a clear because the device no
                        ' longer holds the loaded scans; the file types leave the flag as it is.
                        mblnAlreadyLoaded = False
                    Case enumScannerTypes.Text_File
                        If ClearDataViaText() = False Then Throw New Exception(mstrError)
                    Case enumScannerTypes.ASCII_CSV_File
                        If ClearDataViaCSV() = False Then Throw New Exception(mstrError)
                    Case enumScannerTypes.Opticon_9728_X_2D_SG
                        ' This type only shows a notice; nothing is cleared and no error is
                        ' raised.
                        MsgBox("Opticon 9728 is not supported in this version. Download version 1.1.38")
                    Case enumScannerTypes.Opticon_T6_1D
                        If ClearCS3070() = False Then Throw New Exception(mstrError)
                        mblnAlreadyLoaded = False
                    Case Else
                        Throw New Exception("Scanner type not available.")
                End Select
            End If
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Device status codes 1, 2 and others set a status message and return False, as an exception
    ''' does, so callers that test the result do not report "cleared" after a device-side failure.
    ''' </summary>
    Private Function Clear() As Boolean
        Try
            ' Val reads the leading number of the port setting, so "3" gives port 3, while text
            ' that does not start with a digit gives 0.
            Dim lngComPort As Long = Val(modDEPGlobals.ObjSettings.StrColDevPort)
            Dim lngClear As Long = -1
            ' Clears the status line first, so a message left from an earlier action is not
            ' mistaken for the outcome of this one.
            StrMessage("", 0)
            lngClear = modOpticon.ClearDevice(lngComPort)
            Select Case lngClear
                Case 0
                    StrMessage("Data clear successfully!", 0)
                Case 1
                    StrMessage("Could not initialize the device at comm port " & lngComPort, 0)
                Case 2
                    StrMessage("Could not clear the data on the device at comm port " & lngComPort, 0)
                Case Else
                    StrMessage("Could not clear the data on the device at comm port " & lngComPort, 0)
            End Select
            ' True only for status 0; statuses 1, 2 and any other code have already written their
            ' message to the status line.
            Clear = (lngClear = 0)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ClearDataViaText() As Boolean
        Try
            Dim strPathFileText As String = modDEPGlobals.ObjSettings.StrPathFileLoadText
            StrMessage("", 0)

            Try
                ' The delete sits in its own Try so that any IO failure is reported with the file
                ' path instead of the framework's message.
                File.Delete(strPathFileText)
            Catch
                Throw New Exception("Could not delete file " & strPathFileText)
            End Try

            ' Reaching here means the load file was removed, so the next text load will find no
            ' file until the source writes a new one.
            ClearDataViaText = True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ClearDataViaCSV() As Boolean
        Try
            Dim strPathFileCSV As String = modDEPGlobals.ObjSettings.StrPathFileLoadCSV
            StrMessage("", 0)

            Try
                File.Delete(strPathFileCSV)
            Catch
                Throw New Exception("Could not delete file " & strPathFileCSV)
            End Try

            ' Same pattern as the text clear, applied to the CSV load path.
            ClearDataViaCSV = True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ValidScannerForLoad() As Boolean
        Try
            ' Every known scan type is accepted, including the one that the dump and clear buttons
            ' only answer with a notice; an unknown value returns False.
            Select Case modDEPGlobals.ObjSettings.IntScanType
                Case enumScannerTypes.Opticon_1D
                    Return True
                Case enumScannerTypes.Text_File
                    Return True
                Case enumScannerTypes.ASCII_CSV_File
                    Return True
                Case enumScannerTypes.Opticon_9728_X_2D_SG
                    Return True
                Case enumScannerTypes.Opticon_T6_1D
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Sub BtnScannerDump_Click(sender As Object, e As EventArgs) Handles BtnScannerDump.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Select Case modDEPGlobals.ObjSettings.IntScanType
                Case enumScannerTypes.Opticon_1D
                    ' The first dump runs without asking; a repeat dump asks, since loading the
                    ' same scans again could add them to the order twice.
                    If mblnAlreadyLoaded = False OrElse MsgBox("Items have already been loaded, would you like to load these items again?", MsgBoxStyle.YesNoCancel, "CALRODOR Express - Load Items Again?") = MsgBoxResult.Yes Then
                        ' Sets the device clock before reading; a failure here is written to the
                        ' status line and the dump continues.
                        SetTime()
                        If ReceiveData() = False Then Throw New Exception(mstrError)

                        ' When the device is cleared after loading, the flag goes back to False
                        ' because nothing loaded remains on it; if the clear fails the flag stays
                        ' True, so the next dump warns about a reload.
                        If modDEPGlobals.ObjSettings.BlnClearScanner Then
                            If Clear() = False Then
                                StrMessage("Items loaded and scanner could not be cleared.", 1)
                                mblnAlreadyLoaded = True
                            Else
                                StrMessage("Items loaded and scanner cleared.", 0)
                                mblnAlreadyLoaded = False
                            End If
                        Else
                            mblnAlreadyLoaded = True
                        End If
                    End If
                Case enumScannerTypes.Text_File
                    ' File sources do not use the loaded flag, so reading the same file again is
                    ' not guarded by a prompt.
                    If ReceiveDataViaText() = False Then Throw New Exception(mstrError)

                Case enumScannerTypes.ASCII_CSV_File
                    If ReceiveDataViaCSV() = False Then Throw New Exception(mstrError)

                Case enumScannerTypes.Opticon_9728_X_2D_SG
                    MsgBox("Opticon 9728 is not supported in this version. Download version 1.1.38")
                Case enumScannerTypes.Opticon_T6_1D
                    ' Same reload guard and clear-after-load logic as the comm-port device, using
                    ' the second device's own read and clear routines.
                    If mblnAlreadyLoaded = False OrElse MsgBox("Items have already been loaded, would you like to load these items again?", MsgBoxStyle.YesNoCancel, "CALRODOR Express - Load Items Again?") = MsgBoxResult.Yes Then
                        If ReceiveDataViaCS3070() = False Then Throw New Exception(mstrError)

                        If modDEPGlobals.ObjSettings.BlnClearScanner Then
                            If ClearCS3070() = False Then
                                StrMessage("Items loaded and scanner could not be cleared.", 1)
                                mblnAlreadyLoaded = True
                            Else
                                StrMessage("Items loaded and scanner cleared.", 0)
                                mblnAlreadyLoaded = False
                            End If
                        Else
                            mblnAlreadyLoaded = True
                        End If
                    End If
                Case Else
                    Throw New Exception("Scanner type not available.")
            End Select
            ' The cursor is reset in both the normal path and the Catch, so an error never leaves
            ' the wait cursor showing.
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Public Function SetTime() As Boolean
        Dim intRet As Integer
        Dim strMsg As String

        Try
            Dim dtNow As Date = Now
            ' Builds the Date from its components so milliseconds are dropped and only whole
            ' seconds are sent to the device; any nonzero return code is treated as a failure.
            intRet = Opticon.csp2.SetTime(New Date(dtNow.Year, dtNow.Month, dtNow.Day, dtNow.Hour, dtNow.Minute, dtNow.Second))
            If intRet <> 0 Then Throw New Exception("Time could not set (" & intRet.ToString & ").")

            Return True
        Catch ex As Exception
            strMsg = ex.Message
            ' Errors here are shown at level 0, unlike the level 1 the receive and clear routines
            ' use.
            StrMessage(strMsg, 0)
            Return False
        End Try
    End Function

    Private Function ReceiveData() As Boolean
        Try
            Dim lngComPort As Long
            Dim lngReceive As Long = -1
            lngComPort = Val(modDEPGlobals.ObjSettings.StrColDevPort)
            StrMessage("", 0)
            ' lngReceive is passed in to carry the device status back; it starts at -1, so a call
            ' that never sets it falls into the Case Else branch.
            mclsBarCodes = modOpticon.GetBarcodes(lngComPort, lngReceive)
            Select Case lngReceive
                Case 0
                    ' mclsBarCodes is assigned first, and ProcessScanCodes takes no arguments, so
                    ' the read must happen before processing.
                    If ProcessScanCodes() = False Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", vbExclamation, "Scancodes Invalid")
                        ' Each failure case shows a message box and then throws, so the Catch
                        ' records mstrError and returns False; the dump button then re-raises that
                        ' same text.
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If
                    StrMessage("Receive complete.", 0)
                Case 1
                    MsgBox("The scanner could not be found at port " & lngComPort & ".  Please verify that the scanner is connected correctly. ", vbExclamation, "Scanner NOT Connected")
                    Throw New Exception("The scanner cannot be found at port " & lngComPort & ".")
                Case 2
                    MsgBox("There is no data on the scanner. ", vbExclamation, "No Data on Scanner")
                    Throw New Exception("There is no data on the scanner. ")
                Case Else
                    MsgBox("Problem with scanner, restart " & modDEPGlobals.gstrAppName & " and try again. ", vbExclamation, "Lost Connection")
                    Throw New Exception("Problem with scanner, restart " & modDEPGlobals.gstrAppName & " and try again. (" & lngComPort & ")")
            End Select
            ' Refresh and repricing are reached only on status 0, since every other status throws
            ' past them.
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ReceiveDataViaText() As Boolean
        Try
            Dim lngReceive As Long = -1
            ' The setting is split into folder and file name for the reader; for example,
            ' C:\scans\load.txt gives C:\scans and load.txt, which the error messages join back
            ' together with a backslash.
            Dim strFilePath As String = IO.Path.GetDirectoryName(modDEPGlobals.ObjSettings.StrPathFileLoadText)
            Dim strFileName As String = IO.Path.GetFileName(modDEPGlobals.ObjSettings.StrPathFileLoadText)
            StrMessage("", 0)
            ' Status codes follow the device reader's scheme: 0 for data read, 1 for file not
            ' found, 2 for an empty file, and anything else for a general failure.
            mclsBarCodes = modTextFile.GetBarcodesViaText(strFilePath, strFileName, lngReceive)
            Select Case lngReceive
                Case 0
                    If ProcessScanCodes() = False Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", vbExclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If
                    StrMessage("Receive complete.", 0)
                Case 1
                    MsgBox("The text file could not be found at " & strFilePath & "\" & strFileName & ".  Please verify that the file exists. ", vbExclamation, "File NOT Found")
                    Throw New Exception("The text file could not be found at " & strFilePath & "\" & strFileName & ".")
                Case 2
                    MsgBox("There is no data in the file. ", vbExclamation, "No Data in file")
                    Throw New Exception("There is no data in the file. ")
                Case Else
                    MsgBox("Problem with file, restart " & modDEPGlobals.gstrAppName & " and try again. ", vbExclamation, "Lost Connection")
                    Throw New Exception("Problem with file, restart " & modDEPGlobals.gstrAppName & " and try again. (" & strFilePath & "\" & strFileName & ")")
            End Select
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ReceiveDataViaCSV() As Boolean
        Try
            Dim lngReceive As Long = -1
            Dim strFilePath As String = IO.Path.GetDirectoryName(modDEPGlobals.ObjSettings.StrPathFileLoadCSV)
            Dim strFileName As String = IO.Path.GetFileName(modDEPGlobals.ObjSettings.StrPathFileLoadCSV)
            StrMessage("", 0)
            ' Identical to the text path except for the CSV setting and reader, so changes to one
            ' usually apply to the other.
            mclsBarCodes = modTextFile.GetBarcodesViaCSV(strFilePath, strFileName, lngReceive)
            Select Case lngReceive
                Case 0
                    If ProcessScanCodes() = False Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", vbExclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If
                    StrMessage("Receive complete.", 0)
                Case 1
                    MsgBox("The CSV file could not be found at " & strFilePath & "\" & strFileName & ".  Please verify that the file exists. ", vbExclamation, "File NOT Found")
                    Throw New Exception("The CSV file could not be found at " & strFilePath & "\" & strFileName & ".")
                Case 2
                    MsgBox("There is no data in the CSV file. ", vbExclamation, "No Data in file")
                    Throw New Exception("There is no data in the file. ")
                Case Else
                    MsgBox("Problem with CSV file, restart " & modDEPGlobals.gstrAppName & " and try again. ", vbExclamation, "Lost Connection")
                    Throw New Exception("Problem with file, restart " & modDEPGlobals.gstrAppName & " and try again. (" & strFilePath & "\" & strFileName & ")")
            End Select
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ReceiveDataViaCS3070() As Boolean
        Try
            StrMessage("", 0)
            mclsBarCodes = modMotorola.GetBarcodes()
            ' This device reports no status code, so an empty barcode list stands for both a
            ' missing device and a device with no data, which the exception text reflects.
            If mclsBarCodes.barCodes.Count = 0 Then
                MsgBox("The scanner is empty. ", vbExclamation, "No Data")
                Throw New Exception("The scanner is not connected or empty. " & mstrError)
            Else
                If ProcessScanCodes() = False Then
                    MsgBox("Could not process all scancodes. Item lines were not created. ", vbExclamation, "Scancodes Invalid")
                    Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                End If
                StrMessage("Receive complete.", 0)
            End If
            ' Unlike the other receive routines, this one refreshes the grid without calling
            ' UpdatePrices here.
            RefreshGridNew()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function ClearCS3070() As Boolean
        Try
            StrMessage("", 0)
            ' Success depends only on the Boolean that ClearScanner returns; a False shows a box
            ' and then goes through the shared Catch so the caller gets False.
            If modMotorola.ClearScanner Then
                StrMessage("Scanner cleared.", 0)
            Else
                MsgBox("Could not clear scanner. ", vbExclamation, "Scanner Error")
                Throw New Exception("Could not clear scanner. " & mstrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Sub DgLines_MouseDown(sender As Object, e As MouseEventArgs) Handles DgLines.MouseDown
        'Find out row and cell index that the grid was clicked on
        Dim intRowIndex As Integer

        Try
            ' Only left and right clicks change the selection; another button skips straight to
            ' ResetItemDetails with the earlier selection kept.
            If e.Button = Windows.Forms.MouseButtons.Right Or
                e.Button = Windows.Forms.MouseButtons.Left Then
                Dim hti As DataGridView.HitTestInfo = DgLines.HitTest(e.X, e.Y)
                intRowIndex = hti.RowIndex
                ' A hit outside the data rows, such as a header or empty space, clears the
                ' selection to -1 row and column and exits before the detail reset.
                If intRowIndex < 0 Then
                    mstrSelItemNo = modDEPGlobals.StrNull
                    mstrSelUnit = "0"
                    mintSelItemRow = -1
                    mintSelItemCol = -1
                    Exit Sub
                Else
                    ' Item and unit are stored together because the delete button identifies a
                    ' line by both values.
                    mstrSelItemNo = DgLines.Rows(hti.RowIndex).Cells("Item").Value
                    mstrSelUnit = DgLines.Rows(hti.RowIndex).Cells("Unit").Value
                    ' This row index is what the edit dialogs later pass to LoadLine, so it must
                    ' point at the line that was clicked.
                    mintSelItemRow = hti.RowIndex
                    mintSelItemCol = hti.ColumnIndex
                End If
            End If
            ResetItemDetails()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub DgLines_MouseHover(sender As Object, e As EventArgs) Handles DgLines.MouseHover
        StrMessage("Click on item line in grid to Change or Delete.", 0)
    End Sub

    Private Sub ShowQtyScreen()
        Try
            StrMessage("", 0)
            ' Label and inventory batches block quantity and unit edits; the throw sends the same
            ' text to the status line through this method's own Catch.
            If modDEPGlobals.ObjSettings.ObjSelOrder.IntType = modDEPGlobals.EnumOrderType.DE Then
                Beep()
                MsgBox("You can't change the quantity or unit on a retail label batch.")
                Throw New Exception("You can't change the quantity or unit on a retail label batch.")
            ElseIf modDEPGlobals.ObjSettings.ObjSelOrder.IntType = modDEPGlobals.EnumOrderType.DI Then
                Beep()
                MsgBox("You can't change the quantity or unit on a retail inventory batch.")
                Throw New Exception("You can't change the quantity or unit on a retail inventory batch.")
            End If
            Dim DiaZALVERIAQty As New DiaZALVERIAQty

            ' The parent reference is set before the dialog opens so the dialog can call back into
            ' this form.
            DiaZALVERIAQty.frmParent = Me

            ' The clicked line is loaded into the order's line collection before the dialog opens,
            ' so the dialog edits that line; if loading fails the dialog is never shown.
            If modDEPGlobals.ObjSettings.ObjSelOrder.ObjLines.LoadLine(mintSelItemRow) = False Then
                Throw New Exception("can't load line")
            End If

            ' ShowDialog is modal, so the refresh and repricing below run only after the user
            ' closes the dialog.
            DiaZALVERIAQty.ShowDialog()

            RefreshGridNew()
            UpdatePrices()
            StrMessage("Edited item " & mstrSelItemNo, 0)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub ShowEditLineScreen()
        Try
            StrMessage("", 0)

            ' The reason dialog follows the same load-line, modal-show, refresh sequence as the
            ' quantity dialog, without the batch-type checks.
            Dim DiaDEPEditLineReason As New FrmDEPLineReason

            DiaDEPEditLineReason.frmParent2 = Me

            If modDEPGlobals.ObjSettings.ObjSelOrder.ObjLines.LoadLine(mintSelItemRow) = False Then
                Throw New Exception("can't load line")
            End If

            DiaDEPEditLineReason.ShowDialog()

            RefreshGridNew()
            UpdatePrices()
            StrMessage("Edited item " & mstrSelItemNo, 0)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub ShowPriceScreen()
        Try
            StrMessage("", 0)
            ' Reached only when price changes are allowed, since CellClick checks that setting
            ' before calling.
            Dim DiaZALVERIAOverridePrc As New DiaZALVERIAOverridePrc

            DiaZALVERIAOverridePrc.frmParent2 = Me

            If modDEPGlobals.ObjSettings.ObjSelOrder.ObjLines.LoadLine(mintSelItemRow) = False Then
                Throw New Exception("can't load line")
            End If

            DiaZALVERIAOverridePrc.ShowDialog()

            RefreshGridNew()
            UpdatePrices()
            StrMessage("Edited item " & mstrSelItemNo, 0)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnLineDel_Click(sender As Object, e As EventArgs) Handles BtnLineDel.Click
        Try
            StrMessage("", 0)
            ' With no selection the user is told how to delete a line and nothing is removed.
            If mstrSelItemNo = "" Then
                MsgBox("Select an item in the grid first, then click the 'Delete Line' button to delete it.", vbInformation, "Select Line to Delete")
            ElseIf modDEPGlobals.ObjSettings.ObjSelOrder.ObjLines.DeleteItem(mstrSelItemNo, mstrSelUnit) = False Then
                ' DeleteItem matches on item number and unit, so a False from it means no line was
                ' removed; the beep comes before the exception is reported.
                PlayBeep()
                Throw New Exception("Unable to delete line")
            Else
                PlaySound("Deleted")
                RefreshGridNew()
                UpdatePrices()
                StrMessage("Deleted item " & mstrSelItemNo, 0)
                ' Clearing the selected item after a delete means a second click on Delete asks
                ' for a new selection instead of trying the removed line again.
                mstrSelItemNo = ""

                ' The total tab is reloaded only after a successful delete, once the grid and
                ' prices have been refreshed.
                LoadTotalTab()
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

End Class
