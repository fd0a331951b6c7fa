' Loads barcode scans into the selected order's item lines from the source picked by the
' configured scanner type (a serial-port column scanner, a text file, a CSV file or a second
' scanner module), and can clear that scanner afterwards. The dump button handler picks a receive
' function by type. Each receive function fills the shared mclsBarCodes collection, runs
' ProcessScanCodes to turn it into scan records and order lines, then redraws the grid and prices.
' Grid clicks store the chosen item, unit, row and column in form fields that the quantity, edit
' and delete routines read later. Failures are passed back through mstrError and shown with
' StrMessage, and the functions return False instead of throwing.
Imports Opticon

Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the data held on the column scanner at the port read from settings. Val turns a
    ''' setting that does not start with digits into port 0; for example "3" gives 3 and "COM3"
    ''' gives 0.
    ''' </summary>
    Private Function Clear() As Boolean
        Try
            Dim lngPort As Long = Val(ObjSettings.StrColDevPort)
            Dim lngClear As Long = -1
            StrMessage("")
            lngClear = ClearDevice(lngPort)
            ' The messages read the result as 0 = cleared, 1 = device could not be initialized,
            ' and any other code = clear failed.
            Select Case lngClear
                Case Is = 0
                    StrMessage("Data clear successfully!")
                Case Is = 1
                    StrMessage("Could not initialize the device at comm port " & lngPort)
                Case Is = 2
                    StrMessage("Could not clear the data on the device at comm port " & lngPort)
                Case Else
                    StrMessage("Could not clear the data on the device at comm port " & lngPort)
            End Select
            ' True is returned only for code 0. Any other code or an exception returns False.
            Return lngClear = 0
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the configured text load file. A failed delete is rethrown with a message naming the
    ''' path, and the outer handler turns it into a status message and a False result. File.Delete
    ''' does not throw when the file is missing but its folder exists, so that case returns True.
    ''' </summary>
    Private Function ClearDataViaText() As Boolean
        Try

            Dim strPathFile As String = ObjSettings.StrPathFileLoadText
            StrMessage("")
            Try

                System.IO.File.Delete(strPathFile)
            Catch ex As Exception
                Throw New Exception("Could not delete file " & strPathFile)
            End Try


            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Deletes the configured CSV load file, with the same error handling as ClearDataViaText.
    ''' </summary>
    Private Function ClearDataViaCSV() As Boolean
        Try

            Dim strPathFile As String = ObjSettings.StrPathFileLoadCSV
            StrMessage("")
            Try

                System.IO.File.Delete(strPathFile)
            Catch ex As Exception
                Throw New Exception("Could not delete file " & strPathFile)
            End Try


            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns True for the five scanner types that BtnScannerDump_Click has a branch for,
    ''' including the 9728 type, for which that handler only shows a not-supported message. Any
    ''' other value returns False.
    ''' </summary>
    Private Function ValidScannerForLoad() As Boolean
        Try
            Select Case ObjSettings.IntScanType
                Case enumScannerTypes.Opticon_1D ' column scanner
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

    ''' <summary>
    ''' Loads scans from the source chosen by ObjSettings.IntScanType. The wait cursor is reset to
    ''' the arrow on both the normal path and the exception path, and any error is left in mstrError
    ''' and shown as a status message.
    ''' </summary>
    Private Sub BtnScannerDump_Click(sender As System.Object, e As System.EventArgs) Handles btnScannerDump.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Select Case ObjSettings.IntScanType
                Case enumScannerTypes.Opticon_1D ' column scanner

                    ' A repeat load asks for confirmation, and only Yes goes on; No and Cancel
                    ' leave the order as it is. After the load, mblnAlreadyLoaded stays True while
                    ' the scanner still holds its data (clearing is turned off or failed), so the
                    ' next click asks again. It is False after a successful clear.
                    If mblnAlreadyLoaded = False OrElse MsgBox("Items have already been loaded, would you like to load these items again?", MsgBoxStyle.YesNoCancel, "CALRODOR Express - Load Items Again?") = MsgBoxResult.Yes Then

                        ' The scanner clock is set before reading. SetTime shows its own failure
                        ' as a status message, and its result is not checked here, so a clock
                        ' failure does not stop the load.
                        SetTime()
                        ' ReceiveData has already shown its error. Rethrowing mstrError skips the
                        ' clear step and sends the message through this handler's catch.
                        If Not ReceiveData() Then
                            Throw New Exception(mstrError)
                        End If
                        If ObjSettings.BlnClearScanner Then
                            If Not Clear() Then
                                StrMessage("Items loaded and scanner could not be cleared.", enumMessageTypes.Error_Message)
                                mblnAlreadyLoaded = True
                            Else
                                StrMessage("Items loaded and scanner cleared.")
                                mblnAlreadyLoaded = False
                            End If

                        Else
                            mblnAlreadyLoaded = True
                        End If
                    End If

                ' File sources have no already-loaded prompt and no clear step in this handler.
                Case enumScannerTypes.Text_File
                    If Not ReceiveDataViaText() Then
                        Throw New Exception(mstrError)
                    End If

                Case enumScannerTypes.ASCII_CSV_File
                    If Not ReceiveDataViaCSV() Then
                        Throw New Exception(mstrError)
                    End If

                Case enumScannerTypes.Opticon_9728_X_2D_SG
                    ' This type only shows a message, and nothing is loaded.
                    MsgBox("Opticon 9728 is not supported in this version. Download version 1.1.38")

                Case enumScannerTypes.Opticon_T6_1D

                    ' Uses the same confirm, load and optional-clear steps as the column-scanner
                    ' branch, with the second scanner module's receive and clear functions.
                    If mblnAlreadyLoaded = False OrElse MsgBox("Items have already been loaded, would you like to load these items again?", MsgBoxStyle.YesNoCancel, "CALRODOR Express - Load Items Again?") = MsgBoxResult.Yes Then
                        If Not ReceiveDataViaCS3070() Then
                            Throw New Exception(mstrError)
                        End If
                        If ObjSettings.BlnClearScanner Then
                            If Not ClearCS3070() Then
                                StrMessage("Items loaded and scanner could not be cleared.", enumMessageTypes.Error_Message)
                                mblnAlreadyLoaded = True
                            Else
                                StrMessage("Items loaded and scanner cleared.")
                                mblnAlreadyLoaded = False
                            End If

                        Else
                            mblnAlreadyLoaded = True
                        End If
                    End If
                Case Else
                    ' Any scanner type outside the five handled values is reported as an error.
                    Throw New Exception("Scanner type not available.")
            End Select
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the current local time to the scanner clock through csp2.SetTime, rebuilt from its
    ''' parts so that milliseconds are dropped. A nonzero return code becomes an error message that
    ''' includes the code.
    ''' </summary>
    Public Function SetTime() As Boolean
        'sets the time on the Opticon clock
        Try
            Dim dtNow As DateTime = Now
            Dim intError As Integer = csp2.SetTime(New DateTime(dtNow.Year, dtNow.Month, dtNow.Day, dtNow.Hour, dtNow.Minute, dtNow.Second))
            If intError <> 0 Then
                Throw New Exception("Time could not set (" & intError.ToString & ").")
            End If
            Return True
        Catch ex As Exception
            ' Unlike the other routines in this class, a failure here is shown as a plain status
            ' message, and mstrError is not updated.
            StrMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads all barcodes from the column scanner into mclsBarCodes and turns them into order
    ''' lines. The Select looks at lngError after the call. For code 0 the scans are processed.
    ''' Codes 1, 2 and any other code each show a dialog and then throw, so the grid refresh and
    ''' price update after the Select run only on success.
    ''' </summary>
    Private Function ReceiveData() As Boolean
        Dim lngError As Long
        Dim lngPort As Long
        Try
            lngError = -1
            lngPort = Val(ObjSettings.StrColDevPort)
            StrMessage("")
            mclsBarCodes = modOpticon.GetBarcodes(lngPort, lngError)
            Select Case lngError
                Case Is = 0
                    ' A processing failure shows a dialog and then throws with the detail that
                    ' ProcessScanCodes left in mstrError.
                    If Not ProcessScanCodes() Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If
                    StrMessage("Receive complete.")
                Case Is = 1
                    MsgBox("The scanner could not be found at port " & lngPort & ".  Please verify that the scanner is connected correctly. ", MsgBoxStyle.Exclamation, "Scanner NOT Connected")
                    Throw New Exception("The scanner cannot be found at port " & lngPort & ".")
                Case Is = 2
                    MsgBox("There is no data on the scanner. ", MsgBoxStyle.Exclamation, "No Data on Scanner")
                    Throw New Exception("There is no data on the scanner. ")
                Case Else
                    MsgBox("Problem with scanner, restart " & gstrAppName & " and try again. ", MsgBoxStyle.Exclamation, "Lost Connection")
                    Throw New Exception("Problem with scanner, restart " & gstrAppName & " and try again. (" & lngPort & ")")
            End Select
            ' Reached only when the code is 0 and the scans were processed, so the grid and totals
            ' are redrawn from the order's updated lines.
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like ReceiveData, but the barcodes come from the configured text file. The file path
    ''' is split into folder and file name for GetBarcodesViaText, and the error codes mean 1 = file
    ''' not found and 2 = no data.
    ''' </summary>
    Private Function ReceiveDataViaText() As Boolean
        Dim lngError As Long
        Dim strPath As String = IO.Path.GetDirectoryName(ObjSettings.StrPathFileLoadText)
        Dim strFile As String = IO.Path.GetFileName(ObjSettings.StrPathFileLoadText)
        Try
            lngError = -1

            StrMessage("")
            mclsBarCodes = GetBarcodesViaText(strPath, strFile, lngError)
            Select Case lngError
                Case Is = 0
                    If Not ProcessScanCodes() Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If
                    StrMessage("Receive complete.")
                Case Is = 1
                    ' The path shown is rebuilt as folder, backslash, file name. A setting with no
                    ' folder part gives an empty folder, so "load.txt" is shown as "\load.txt".
                    MsgBox("The text file could not be found at " & strPath & "\" & strFile & ".  Please verify that the file exists. ", MsgBoxStyle.Exclamation, "File NOT Found")
                    Throw New Exception("The text file could not be found at " & strPath & "\" & strFile & ".")
                Case Is = 2
                    MsgBox("There is no data in the file. ", MsgBoxStyle.Exclamation, "No Data in file")
                    Throw New Exception("There is no data in the file. ")
                Case Else
                    MsgBox("Problem with file, restart " & gstrAppName & " and try again. ", MsgBoxStyle.Exclamation, "Lost Connection")
                    Throw New Exception("Problem with file, restart " & gstrAppName & " and try again. (" & strPath & "\" & strFile & ")")
            End Select
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like ReceiveDataViaText, but reads the configured CSV file through GetBarcodesViaCSV,
    ''' with the same meaning for codes 0, 1 and 2.
    ''' </summary>
    Private Function ReceiveDataViaCSV() As Boolean
        Dim lngError As Long
        Dim strPath As String = IO.Path.GetDirectoryName(ObjSettings.StrPathFileLoadCSV)
        Dim strFile As String = IO.Path.GetFileName(ObjSettings.StrPathFileLoadCSV)
        Try
            lngError = -1

            StrMessage("")
            mclsBarCodes = GetBarcodesViaCSV(strPath, strFile, lngError)
            Select Case lngError
                Case Is = 0
                    If Not ProcessScanCodes() Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If
                    StrMessage("Receive complete.")
                Case Is = 1
                    MsgBox("The CSV file could not be found at " & strPath & "\" & strFile & ".  Please verify that the file exists. ", MsgBoxStyle.Exclamation, "File NOT Found")
                    Throw New Exception("The CSV file could not be found at " & strPath & "\" & strFile & ".")
                Case Is = 2
                    MsgBox("There is no data in the CSV file. ", MsgBoxStyle.Exclamation, "No Data in file")
                    Throw New Exception("There is no data in the file. ")
                Case Else
                    MsgBox("Problem with CSV file, restart " & gstrAppName & " and try again. ", MsgBoxStyle.Exclamation, "Lost Connection")
                    Throw New Exception("Problem with file, restart " & gstrAppName & " and try again. (" & strPath & "\" & strFile & ")")
            End Select
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads barcodes from the second scanner module, which returns no result code. An empty
    ''' collection is the only failure checked here, and it is reported as a scanner that is either
    ''' not connected or empty.
    ''' </summary>
    Private Function ReceiveDataViaCS3070() As Boolean
        Try

            StrMessage("")
            mclsBarCodes = modMotorola.GetBarcodes()

            If mclsBarCodes.barCodes.Count = 0 Then
                MsgBox("The scanner is empty. ", MsgBoxStyle.Exclamation, "No Data")
                ' The exception text adds whatever mstrError held before this call.
                Throw New Exception("The scanner is not connected or empty. " & mstrError)
            Else
                If Not ProcessScanCodes() Then
                    MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                    Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                End If
                StrMessage("Receive complete.")
            End If
            ' Like the other receive functions, redraws the grid and prices only after the scans
            ' were processed.
            RefreshGridNew()
            UpdatePrices()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the second scanner module. When ClearScanner returns False, a dialog is shown and the
    ''' function returns False, with the message in mstrError for the caller.
    ''' </summary>
    Private Function ClearCS3070() As Boolean

        Try
            StrMessage("")
            If modMotorola.ClearScanner() Then
                StrMessage("Scanner cleared.")
            Else
                MsgBox("Could not clear scanner. ", MsgBoxStyle.Exclamation, "Scanner Error")
                Throw New Exception("Could not clear scanner. " & mstrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores which grid line a left or right click landed on, so the quantity, edit and delete
    ''' routines know their target. Other mouse buttons leave the earlier selection in place.
    ''' </summary>
    Private Sub DgLines_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgLines.MouseDown
        Dim hti As DataGridView.HitTestInfo
        Try
            If (e.Button = System.Windows.Forms.MouseButtons.Right) Or (e.Button = System.Windows.Forms.MouseButtons.Left) Then
                hti = dgLines.HitTest(e.X, e.Y)
                ' A click outside any row, such as on the header or the empty area below the rows,
                ' gives RowIndex -1. This resets the selection: the item becomes StrNull, the unit
                ' "0", and the row and column -1.
                If hti.RowIndex < 0 Then
                    mstrSelItemNo = StrNull
                    mstrSelUnit = "0"
                    mintSelItemRow = -1
                    mintSelItemCol = -1
                Else
                    ' DeleteItem uses the Item and Unit cell values as its key, and LoadLine uses
                    ' the row index to choose the line to edit.
                    mstrSelItemNo = dgLines.Rows(hti.RowIndex).Cells("Item").Value
                    mstrSelUnit = dgLines.Rows(hti.RowIndex).Cells("Unit").Value
                    mintSelItemRow = hti.RowIndex
                    mintSelItemCol = hti.ColumnIndex
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
        End Try
    End Sub

    Private Sub DgLines_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgLines.MouseHover
        StrMessage("Click on item line in grid to Change or Delete.")
    End Sub

    ''' <summary>
    ''' Opens the quantity dialog for the selected line. Orders of type DE and DI are refused with a
    ''' beep, a dialog and an error status. After the dialog closes, the grid and prices are redrawn
    ''' from the order's lines.
    ''' </summary>
    Private Sub ShowQtyScreen()
        Dim objQty As FrmDEPQty
        Try
            StrMessage("")
            If ObjSettings.ObjSelOrder.IntType = EnumOrderType.DE Then
                Beep()
                MsgBox("You can't change the quantity or unit on a retail label batch.")
                Throw New Exception("You can't change the quantity or unit on a retail label batch.")
            End If
            If ObjSettings.ObjSelOrder.IntType = EnumOrderType.DI Then
                Beep()
                MsgBox("You can't change the quantity or unit on a retail inventory batch.")
                Throw New Exception("You can't change the quantity or unit on a retail inventory batch.")
            End If
            objQty = New FrmDEPQty
            objQty.frmParent = Me
            ' LoadLine receives the row index stored by DgLines_MouseDown, which is -1 when the
            ' last click missed every row. If it fails, the dialog is not opened.
            If Not ObjSettings.ObjSelOrder.ObjLines.LoadLine(mintSelItemRow) Then
                Throw New Exception("can't load line")
            End If
            ' ShowDialog blocks until the dialog closes, so the refresh below sees its edits. The
            ' form is disposed explicitly because a form shown with ShowDialog is not disposed
            ' when it closes.
            objQty.ShowDialog()
            objQty.Dispose()
            RefreshGridNew()
            UpdatePrices()
            StrMessage("Edited item " & mstrSelItemNo)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as ShowQtyScreen, but with the line-reason dialog and no order-type
    ''' checks.
    ''' </summary>
    Private Sub ShowEditLineScreen()
        Dim objLineReason As FrmDEPLineReason
        Try
            StrMessage("")
            objLineReason = New FrmDEPLineReason
            objLineReason.frmParent = Me
            If Not ObjSettings.ObjSelOrder.ObjLines.LoadLine(mintSelItemRow) Then
                Throw New Exception("can't load line")
            End If
            objLineReason.ShowDialog()
            objLineReason.Dispose()
            RefreshGridNew()
            UpdatePrices()
            StrMessage("Edited item " & mstrSelItemNo)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected line by item number and unit, then plays a sound, redraws the grid,
    ''' prices and total tab, and empties mstrSelItemNo so that a second click asks for a new
    ''' selection. The unit, row and column fields keep their old values.
    ''' </summary>
    Private Sub BtnLineDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineDel.Click
        Try
            StrMessage("")
            If mstrSelItemNo = "" Then
                MsgBox("Select an item in the grid first, then click the 'Delete Line' button to delete it.", MsgBoxStyle.Information, "Select Line to Delete")
            Else
                If Not ObjSettings.ObjSelOrder.ObjLines.DeleteItem(mstrSelItemNo, mstrSelUnit) Then
                    PlayBeep()
                    Throw New Exception("Unable to delete line")
                Else
                    PlaySound("Deleted")
                    RefreshGridNew()
                    UpdatePrices()
                    StrMessage("Deleted item " & mstrSelItemNo)
                    mstrSelItemNo = ""
                    LoadTotalTab()
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, enumMessageTypes.Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the order's scan records from mclsBarCodes and applies them to the order lines in
    ''' scan order. A code starting with Q sets the quantity of the most recent item. A code
    ''' starting with U only adds a note naming the current item, which is blank when no item has
    ''' been scanned yet. Any other code is looked up as an item, recorded as a scan and added to
    ''' the order. Problems are collected in strMissItem and shown in a single dialog at the end.
    ''' </summary>
    Private Function ProcessScanCodes() As Boolean
        Try

            Dim strScanCode As String = ""
            Dim strReadSymb As String = ""
            Dim strMissItem As String = ""
            Dim objITM As ClsSQLItem = Nothing
            Dim objScan As ClsSQLScanner = New ClsSQLScanner
            Dim intQty As Integer = 0
            Dim blnReplaceQty As Boolean = True

            ' The order's existing scan records are deleted first, so reloading replaces the
            ' earlier scans instead of adding to them.
            objScan.DeleteScansForOrder(ObjSettings.ObjSelOrder.IntOrderID)
            ' The barcode collection is read from index 1 up to its count.
            For intRow As Integer = 1 To mclsBarCodes.barCodes.Count
                strScanCode = mclsBarCodes.barCodes.Item(intRow).barcode
                strReadSymb = mclsBarCodes.barCodes.Item(intRow).readableSymbology
                If strScanCode.Substring(0, 1) = "Q" Then
                    ' quantity code
                    If objITM Is Nothing Then
                        strMissItem = strMissItem + (mclsBarCodes.barCodes.Item(intRow).barcode & "  " & mclsBarCodes.barCodes.Item(intRow).readableSymbology & "  SKIPPED no item has been scanned ")
                    Else
                        ' Val reads the digits after the Q. For example, "Q12" gives 12, and
                        ' "Q12X" also gives 12 because Val stops at the first character that is
                        ' not a digit.
                        intQty = Val(strScanCode.Substring(1, strScanCode.Length - 1))
                        ' The first Q after an item replaces the quantity the item was added with,
                        ' and later Q codes for that item go through UpdateQtyOnOrder. For
                        ' example, the sequence item, Q5, Q3 calls ReplaceQtyOnOrder with 5 and
                        ' then UpdateQtyOnOrder with 3.
                        If blnReplaceQty Then
                            If Not ReplaceQtyOnOrder(objITM, intQty) Then
                                strMissItem = strMissItem + "Didn't replace Qty: " + strScanCode + vbCrLf
                            End If
                            blnReplaceQty = False
                        Else
                            If Not UpdateQtyOnOrder(objITM, intQty) Then
                                strMissItem = strMissItem + "Didn't update Qty: " + strScanCode + vbCrLf
                            End If
                        End If
                    End If

                ElseIf strScanCode.Substring(0, 1) = "U" Then
                    ' unit code
                    strMissItem = strMissItem + (mclsBarCodes.barCodes.Item(intRow).barcode & "  " & mclsBarCodes.barCodes.Item(intRow).readableSymbology & "  Unit Changed for " & objITM?.StrItemNum & "  " & objITM?.StrItem)
                Else
                    ' Every code that is not Q or U becomes the new current item. This happens
                    ' even if the lookup or the adds below fail, so the Q codes that follow still
                    ' apply to it.
                    objITM = New ClsSQLItem
                    objITM.FindViaCALRODORLogic(strScanCode, strReadSymb)
                    ' The scan is stored with its position and the item number found by the
                    ' lookup. A False result is reported as an invalid UPC, but the item is still
                    ' passed to AddScanToOrder.
                    If Not objScan.AddScanWithItem(intRow, strScanCode, strReadSymb, objITM.StrItemNum) Then
                        strMissItem = strMissItem + "Invalid UPC: " + strScanCode + vbCrLf
                    End If
                    If Not AddScanToOrder(objITM) Then
                        strMissItem = strMissItem + "Didn't Add: " + strScanCode + vbCrLf
                    End If
                    ' Resetting the flag makes the next Q code replace this new item's quantity
                    ' instead of updating it.
                    blnReplaceQty = True
                End If
            Next
            ' A report made up only of whitespace is not shown.
            If strMissItem.Trim.Length > 0 Then
                MsgBox(strMissItem, MsgBoxStyle.Exclamation, "Some Items NOT Added")
            End If
            ' Problems with single scans do not fail the call. Only an exception returns False,
            ' with its message left in mstrError for the receive functions.
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up items for all stored scans of the selected order through FindItems, shows any
    ''' invalid items it lists, then returns the result of AddScansToOrders.
    ''' </summary>
    Private Function FindScannedItems() As Boolean
        Dim objScan As ClsSQLScanner
        Try
            objScan = New ClsSQLScanner
            If Not objScan.FindItems(ObjSettings.ObjSelOrder.IntOrderID) Then
                Throw New Exception(objScan.StrError)
            End If
            If objScan.StrInvalidItems.Trim.Length > 0 Then
                MsgBox(objScan.StrInvalidItems, MsgBoxStyle.Exclamation, "Some Items NOT Added")
            End If
            Return AddScansToOrders()
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts the unit combo text to a number: "Unit 1" to "Unit 4" give 1 to 4, and any other
    ''' selection, including none, gives 0. The number is passed with the order ID and type to
    ''' AddToOrder, whose StrError becomes mstrError on failure.
    ''' </summary>
    Private Function AddScansToOrders() As Boolean
        Dim objScan As ClsSQLScanner
        Dim intUnit As Integer
        Try
            objScan = New ClsSQLScanner
            intUnit = 0
            Select Case cboUnit.SelectedItem
                Case "Unit 1"
                    intUnit = 1
                Case "Unit 2"
                    intUnit = 2
                Case "Unit 3"
                    intUnit = 3
                Case "Unit 4"
                    intUnit = 4
                Case Else
                    intUnit = 0
            End Select
            If Not objScan.AddToOrder(ObjSettings.ObjSelOrder.IntOrderID, ObjSettings.ObjSelOrder.IntType, intUnit) Then
                Throw New Exception(objScan.StrError)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one scanned item to the order lines with quantity 1, in the unit that
    ''' DetermineSalesOrderUnit derives from the combo's unit number (using the same mapping as
    ''' AddScansToOrders). Any failure returns only False, and mstrError is not set, so
    ''' ProcessScanCodes reports it as "Didn't Add".
    ''' </summary>
    Private Function AddScanToOrder(pobjItem As ClsSQLItem) As Boolean
        Dim intUnit As Integer
        Dim intSalesOrdUnit As Integer
        Try
            intUnit = 0
            intSalesOrdUnit = 0
            Select Case cboUnit.SelectedItem
                Case "Unit 1"
                    intUnit = 1
                Case "Unit 2"
                    intUnit = 2
                Case "Unit 3"
                    intUnit = 3
                Case "Unit 4"
                    intUnit = 4
                Case Else
                    intUnit = 0
            End Select
            intSalesOrdUnit = pobjItem.DetermineSalesOrderUnit(intUnit)

            If Not ObjSettings.ObjSelOrder.ObjLines.AddItem(pobjItem, 1, intSalesOrdUnit) Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
