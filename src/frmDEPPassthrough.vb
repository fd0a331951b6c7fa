' Turns a batch of scanned codes into a saved order in one pass. A Retrieve click reads codes from
' a scanner on a comm port, a text file or a CSV file, chosen by ObjSettings.IntScanType, and
' folds them into item lines in mobjSelItems. It then saves those lines as a new order, can send
' that order to the host, and can clear the source. Each helper returns False after putting its
' error text in mstrError; BtnRetrieve_Click rethrows that text, so one catch reports it on the
' message bar. Retrieving is set up only in customer mode, and other buttons open a quantity
' scan-sheet PDF or the help PDF.
Imports System.IO

Public Class FrmDEPPassthrough
    'declare variables
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Dim mobjCustomer As New ClsDEPCustomer
    Dim mobjUPC As New ClsDEPUpc
    Dim mobjItem As ClsDEPItem
    ''' <summary>
    ''' Item lines built from the current batch of codes; ClearUI sets it to Nothing before each
    ''' read, ProcessScanCodes then makes a fresh one, and SaveData hands it to the new order.
    ''' </summary>
    Dim mobjSelItems As New ClsDEPSelItems
    ''' <summary>
    ''' Codes from the last read with their symbology; ProcessScanCodes walks its barCodes from
    ''' index 1 to Count.
    ''' </summary>
    Private mclsBarCodes As ClsSELTAVOBarcodes
    ''' <summary>
    ''' Scanner port, read with Val from the collection device settings in LoadCustomerUI;
    ''' ProcessReturnCode also uses it in its not-connected message.
    ''' </summary>
    Private mlngCommPort As Long
    Private mintItemIndex As Integer = -1


    ''' <summary>
    ''' Two separate Try blocks keep a failure in resizing, control setup or tablet events from
    ''' stopping the mode check that enables or hides the retrieve controls.
    ''' </summary>
    Private Sub FrmDEPPassthrough_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            If ObjSettings.BlnSalesmanMode Or ObjSettings.BlnCorporateMode Then   'allows for a resize of the form 3/22/23
                ' Salesman and corporate modes narrow the form to 460 pixels wide and keep its
                ' current height.
                Size = New Drawing.Size(460, Size.Height)
            End If
            Dim mclsSELTAVO As New ClsSELTAVOControls(Me)
            InitTabletEvents()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

        Try
            StrMessage("")
            btnOrdSheet.Visible = False   'don't initially show order sheets
            If ObjSettings.BlnSalesmanMode Then
                StrMessage("Pass-through is only available in Customer Mode.")
                ' With the retrieve group disabled, Retrieve can't be clicked in this mode, and
                ' mlngCommPort is never loaded.
                HideCustomerUI() ' no way to customize connection info in this mode
            Else
                LoadCustomerUI()
                StrMessage("Customer Mode.")
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Enables retrieving in customer mode: checks the demo expiry, reads the scanner port and
    ''' shows the customer. Returns False, with the error on the message bar, if the settings or the
    ''' customer can't be loaded.
    ''' </summary>
    Private Function LoadCustomerUI() As Boolean
        'purpose; Load customer UI
        Try
            StrMessage("")
            lblSeqNo.Text = ""
            grpRetrieve.Enabled = True
            grpMessages.Visible = True

            ' The expiry check has its own Try, so a failure there only records mstrError and the
            ' port and customer still load; once DateToExpire has passed, Retrieve stays disabled
            ' for the life of the form.
            Try
                If DateToExpire < Today Then
                    MsgBox("This demo version of " & gstrAppName & " has expired. Please contact your distributor for details on activating your version. " & vbNewLine & "www.SELTAVOSoftware.com", MsgBoxStyle.OkOnly, gstrAppName & " - Activation Required")
                    btnRetrieve.Enabled = False
                Else
                    btnRetrieve.Enabled = True
                End If
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            ' get port setting
            If Not ObjSettings.LoadCollectionDeviceSettings Then Throw New Exception("Could not get collection device settings. " & ObjSettings.StrError)
            ' Val reads leading digits, so a setting of "3" gives port 3 and a non-numeric one
            ' gives 0.
            mlngCommPort = Val(ObjSettings.StrColDevPort)

            'get customer record
            Dim objCustomer As New ClsSQLCustomer
            ' This customer number from settings is also the one SaveData writes onto the order.
            objCustomer.LoadCustomer(Val(ObjSettings.StrCustNo))
            lblCustomer.Text = objCustomer.StrNum & "-" & objCustomer.StrCustomer
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function HideCustomerUI() As Boolean
        'purpose; Hide customer UI
        Try
            StrMessage("")
            lblSeqNo.Text = ""
            grpRetrieve.Enabled = False
            grpMessages.Visible = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Try
            StrMessage("")
            Close()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the quantity scan-sheet PDF and builds it first when the file is missing. With Delete
    ''' and Recreate ticked, the old file is removed first, so a new sheet is always built; this is
    ''' how a changed prefix choice takes effect.
    ''' </summary>
    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        'purpose: create a pdf template and execute print routines
        Try
            'Initialize variables
            If chkDeleteAndRecreate.Checked Then
                If IO.File.Exists(ObjSettings.StrPDFFilename) Then IO.File.Delete(ObjSettings.StrPDFFilename)
            End If
            If IO.File.Exists(ObjSettings.StrPDFFilename) Then
                ' Process.Start on a file path opens it with the program registered for that file
                ' type.
                Process.Start(ObjSettings.StrPDFFilename)
            Else
                Dim blnSuccess As Boolean
                Dim clsScanSheet As New ClsPDFQtyScanSheet
                Dim strPrefix As String = ""
                ' The prefix goes to CreateNewPDF; "Q" is also the first character
                ' ProcessScanCodes looks for in a Code 39 value to treat it as a quantity.
                If chkPrefixQ.Checked Then strPrefix = "Q"
                blnSuccess = clsScanSheet.CreateNewPDF(ObjSettings.StrPDFFilename, strPrefix)
                ' A False result from CreateNewPDF ends in a message box; on success the file is
                ' opened only if it now exists.
                If Not blnSuccess Then Throw New Exception("Could not create file.")
                If IO.File.Exists(ObjSettings.StrPDFFilename) Then Process.Start(ObjSettings.StrPDFFilename)
            End If
        Catch ex As Exception
            mstrError = ex.Message
            MsgBox(mstrError, MsgBoxStyle.OkCancel)
        End Try
    End Sub

    Private Sub ChkEnableOrderPrint_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableOrderPrint.CheckedChanged
        Try
            ' The flag changes in ObjSettings at once, and the message box tells the user what
            ' this means for the Order Edit screen.
            ObjSettings.BlnEnableOrderPrinting = chkEnableOrderPrint.Checked
            If ObjSettings.BlnEnableOrderPrinting Then
                StrMessageBox("A Print button will be available on the Order Edit screen.")
            Else
                StrMessageBox("Printing on the Order Edit screen will not be available.")
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

#Region "Retrieving Codes"
    'This portion of code deals with retrieving the codes via the SELTAVO App or the Opticon.
    Private Sub BtnRetrieve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRetrieve.Click
        ' Builds up the outcome of each step, e.g. "CSV file was received and saved. Select Start
        ' to edit or review.", and is shown only if every step succeeds.
        Dim strMsg As String = ""

        Try
            Cursor = Cursors.WaitCursor

            StrMessage("")
            ' ClearUI empties mobjSelItems and zeroes the counts before the read, so lines from an
            ' earlier retrieve can't leak into this order.
            ClearUI()
            ' read the input data
            Select Case ObjSettings.IntScanType
                ' Each reader fills mclsBarCodes, mobjSelItems and the item and piece labels;
                ' SaveData reads those labels, so the read must come first.
                Case enumScannerTypes.Opticon_1D  'Scanner
                    If Not ReceiveData() Then Throw New Exception(mstrError)
                    strMsg = "Scanner data was received"
                Case enumScannerTypes.Text_File  'From text file
                    If Not ReceiveDataViaText() Then Throw New Exception(mstrError)
                    strMsg = "Text file was received"
                Case enumScannerTypes.ASCII_CSV_File  'From CSV
                    If Not ReceiveDataViaCSV() Then Throw New Exception(mstrError)
                    strMsg = "CSV file was received"
                Case Else
                    Throw New Exception("Scanner type not available.")
            End Select


            ' save to PDA
            If Not SaveData() Then Throw New Exception("Could not save order.")
            ' Reached only after SaveData succeeds; a failed save throws and skips both the send
            ' and the clear, so the source data is kept.
            strMsg = strMsg & " and saved."
            If chkSend.Checked Then  'send to host
                'verify communication
                If Not ObjSettings.ObjHostServer.TestDeviceCnnForSend() Then
                    ' The order is already saved when this check fails, so it stays on the device
                    ' unsent and the input is not cleared.
                    Throw New Exception("There seems to be a problem with your activation. Make sure you are connected to the internet.  Contact your distributor if you need help.")
                End If
                'send to computer
                If Not SendData() Then Throw New Exception("Could not send data.")
                strMsg = strMsg & " Order has been sent and moved to history."
            Else 'don't send
                strMsg = strMsg & " Select Start to edit or review."
            End If

            ' clear the input data
            If chkClear.Checked Then
                ' Clearing runs only after the save succeeds, and after the send when Send is
                ' ticked; any earlier throw leaves the scanner or file untouched for another try.
                If Not ClearData() Then Throw New Exception(mstrError)
            End If


            StrMessage(strMsg)
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ' The cursor is reset here too because ClearData leaves the wait cursor set when it
            ' fails.
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message

            StrMessage(mstrError, 1)
        End Try
    End Sub

#Region "Validate scancodes and upcs"
    ''' <summary>
    ''' Reads codes from the scanner, or the built-in test set when Test is ticked, checks the
    ''' scanner return code and turns the codes into item lines, logging each stage to
    ''' lbxCommMessages.
    ''' </summary>
    Private Function ReceiveData() As Boolean
        'purpose; to receive the data from the scanner
        Dim lngRCode As Long = -1

        Try

            'initialize UI
            StrMessage("")
            lbxCommMessages.Items.Clear()

            'read data
            If chkTest.Checked Then
                lbxCommMessages.Items.Add("READING TEST DATA")
                mclsBarCodes = modOpticon.GetTestBarcodes
                lbxCommMessages.Items.Add("...DATA: " & mclsBarCodes.barCodes.Count.ToString & " UPCs.")
                ' Test data has no device status, so the code is forced to 0 to pass
                ' ProcessReturnCode.
                lngRCode = 0
            Else
                lbxCommMessages.Items.Add("READING SCANNER INPUT")
                ' GetBarcodes returns the codes and sets lngRCode by reference; the Long port is
                ' narrowed to Integer for the call.
                mclsBarCodes = modOpticon.GetBarcodes(CInt(mlngCommPort), lngRCode)  'actual scanner data
                lbxCommMessages.Items.Add("...DATA: " & mclsBarCodes.barCodes.Count.ToString & " UPCs.")
            End If

            'check return code
            If Not ProcessReturnCode("R", lngRCode) Then Throw New Exception(mstrError)

            'process data
            If lngRCode = 0 Then
                'display stats
                lbxCommMessages.Items.Add("PROCESSING UPCs")

                'process scancodes
                If Not ProcessScanCodes() Then
                    ' The box tells the user that no lines were made; the throw then carries
                    ' ProcessScanCodes' mstrError on to BtnRetrieve_Click.
                    MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                    Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                End If

                ' ProcessReturnCode has already thrown for any code but 0, so this block runs on
                ' every successful read. ProcessScanCodes has already filled blank fields and set
                ' these labels; this pass repeats that work and arrives at the same counts.
                lblItemCnt.Text = mobjSelItems.IntCount
                Dim intPieces As Integer = 0

                For intCnt As Integer = 0 To mobjSelItems.IntCount - 1
                    'cleanup unknown items
                    If mobjSelItems.Item(intCnt).StrItemDesc = StrNull Then mobjSelItems.Item(intCnt).StrItemDesc = "Item Not In File"
                    If mobjSelItems.Item(intCnt).StrUnit = StrNull Then mobjSelItems.Item(intCnt).StrUnit = "0"
                    ' Val of each quantity text is summed, e.g. lines of 3 and 2 give 5 pieces; a
                    ' non-numeric quantity adds 0.
                    intPieces = intPieces + Val(mobjSelItems.Item(intCnt).StrQty)
                Next
                lblPieceCnt.Text = intPieces

                lbxCommMessages.Items.Add("...Processing complete.")

            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ' The error goes to the log list as well as to the message bar.
            lbxCommMessages.Items.Add(mstrError)
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads codes from the file in StrPathFileLoadText through modTextFile and turns them into
    ''' item lines. Return code 0 means success, 1 a missing file, 2 an empty file, and any other
    ''' value a general problem.
    ''' </summary>
    Private Function ReceiveDataViaText() As Boolean
        'purpose; to receive the data from a text file
        Dim lngRCode As Long = -1
        ' The setting holds the full path; it is split into folder and file name for the reader
        ' and joined again with a backslash in the messages.
        Dim strPath As String = Path.GetDirectoryName(ObjSettings.StrPathFileLoadText)
        Dim strFile As String = Path.GetFileName(ObjSettings.StrPathFileLoadText)

        Try
            'initialize UI 
            StrMessage("")
            lbxCommMessages.Items.Clear()

            'read data
            mclsBarCodes = modTextFile.GetBarcodesViaText(strPath, strFile, lngRCode)

            'check return code
            Select Case lngRCode
                Case 0 'Success
                    'process scancodes
                    lbxCommMessages.Items.Add("PROCESSING UPCs")
                    If Not ProcessScanCodes() Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If

                    lblItemCnt.Text = mobjSelItems.IntCount
                    Dim intPieces As Integer = 0

                    For intCnt As Integer = 0 To mobjSelItems.IntCount - 1
                        'cleanup unknown items
                        If mobjSelItems.Item(intCnt).StrItemDesc = StrNull Then mobjSelItems.Item(intCnt).StrItemDesc = "Item Not In File"
                        If mobjSelItems.Item(intCnt).StrUnit = StrNull Then mobjSelItems.Item(intCnt).StrUnit = "0"
                        ' Unlike the scanner path, this one lists each item number in the log.
                        lbxCommMessages.Items.Add("..." & mobjSelItems.Item(intCnt).StrItemNum)
                        intPieces = intPieces + Val(mobjSelItems.Item(intCnt).StrQty)
                    Next
                    lblPieceCnt.Text = intPieces

                    lbxCommMessages.Items.Add("...Processing complete.")

                ' Each failure case shows a message box and then throws, so the caller gets False
                ' and no order is saved.
                Case 1 ' File does not exist
                    MsgBox("The text file could not be found at " & strPath & "\" & strFile & ".  Please verify that the file exists. ", MsgBoxStyle.Exclamation, "File NOT Found")
                    Throw New Exception("The text file could not be found at " & strPath & "\" & strFile & ".")
                Case 2 'File is empty
                    MsgBox("There is no data in the file. ", MsgBoxStyle.Exclamation, "No Data in file")
                    Throw New Exception("There is no data in the file. ")
                Case Else
                    MsgBox("Problem with file, restart " & gstrAppName & " and try again. ", MsgBoxStyle.Exclamation, "Lost Connection")
                    Throw New Exception("Problem with file, restart " & gstrAppName & " and try again. (" & strPath & "\" & strFile & ")")
            End Select
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps as ReceiveDataViaText, but reads the file in StrPathFileLoadCSV
    ''' through GetBarcodesViaCSV.
    ''' </summary>
    Private Function ReceiveDataViaCSV() As Boolean
        'purpose; to receive the data from a CSV file
        Dim lngRCode As Long = -1
        ' The CSV source uses the same return codes as the text file.
        Dim strPath As String = Path.GetDirectoryName(ObjSettings.StrPathFileLoadCSV)
        Dim strFile As String = Path.GetFileName(ObjSettings.StrPathFileLoadCSV)

        Try
            'initialize UI 
            StrMessage("")
            lbxCommMessages.Items.Clear()


            'read data
            mclsBarCodes = modTextFile.GetBarcodesViaCSV(strPath, strFile, lngRCode)

            'check return code
            Select Case lngRCode
                Case 0 'Success
                    'process scancodes
                    lbxCommMessages.Items.Add("PROCESSING UPCs")
                    If Not ProcessScanCodes() Then
                        MsgBox("Could not process all scancodes. Item lines were not created. ", MsgBoxStyle.Exclamation, "Scancodes Invalid")
                        Throw New Exception("Could not process scancode, no item lines were created. " & mstrError)
                    End If

                    lblItemCnt.Text = mobjSelItems.IntCount
                    Dim intPieces As Integer = 0

                    For intCnt As Integer = 0 To mobjSelItems.IntCount - 1
                        'cleanup unknown items
                        If mobjSelItems.Item(intCnt).StrItemDesc = StrNull Then mobjSelItems.Item(intCnt).StrItemDesc = "Item Not In File"
                        If mobjSelItems.Item(intCnt).StrUnit = StrNull Then mobjSelItems.Item(intCnt).StrUnit = "0"
                        lbxCommMessages.Items.Add("..." & mobjSelItems.Item(intCnt).StrItemNum)
                        intPieces = intPieces + Val(mobjSelItems.Item(intCnt).StrQty)
                    Next
                    lblPieceCnt.Text = intPieces

                    lbxCommMessages.Items.Add("...Processing complete.")

                Case 1 ' File does not exist
                    MsgBox("The CSV file could not be found at " & strPath & "\" & strFile & ".  Please verify that the file exists. ", MsgBoxStyle.Exclamation, "File NOT Found")
                    Throw New Exception("The text file could not be found at " & strPath & "\" & strFile & ".")
                Case 2 'File is empty
                    MsgBox("There is no data in the CSV file. ", MsgBoxStyle.Exclamation, "No Data in file")
                    Throw New Exception("There is no data in the file. ")
                Case Else
                    MsgBox("Problem with CSV file, restart " & gstrAppName & " and try again. ", MsgBoxStyle.Exclamation, "Lost Connection")
                    Throw New Exception("Problem with file, restart " & gstrAppName & " and try again. (" & strPath & "\" & strFile & ")")
            End Select
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Folds the codes in mclsBarCodes, in scan order, into quantities on mobjSelItems. A code of
    ''' any symbology other than Code 39 counts as one piece of its item. A Code 39 code starting
    ''' with Q is a quantity for the item scanned just before it; any other Code 39 code adds its
    ''' item with no pieces. Returns False on any exception, with the text in mstrError.
    ''' </summary>
    Private Function ProcessScanCodes() As Boolean
        'purpose; to assign the values to the objects
        Dim intTempQty As Integer = 0
        Dim strBarcodeIn As String = ""
        Dim strSymbology As String = ""
        Dim blnFoundItem As Boolean = False
        Dim blnFoundQ As Boolean = False
        Dim strPFXLook As String = ""

        Try
            'initialize object
            If mobjSelItems Is Nothing Then mobjSelItems = New ClsDEPSelItems
            Dim objSelItem As New ClsDEPSelItem


            ' With no codes the loop doesn't run and the result is an empty set of lines.
            For intCnt As Integer = 1 To mclsBarCodes.barCodes.Count
                Dim blnUnitMismatch As Boolean

                'get code and it's symbology type
                strBarcodeIn = mclsBarCodes.barCodes(intCnt).barcode
                strSymbology = mclsBarCodes.barCodes(intCnt).readableSymbology
                strPFXLook = strBarcodeIn

                'switch between Barcode and QRCode
                Select Case strSymbology.ToUpper
                    Case "CODE 39"  ' the scanner sent a code39 formatted barcode
                        ' An empty Code 39 value makes Substring throw, which ends processing with
                        ' False.
                        If strBarcodeIn.Substring(0, 1) = "Q" Then
                            If blnFoundItem Then
                                'get 1st quantity if not multipler identifier
                                If Not blnFoundQ Then
                                    ' Val of the text after Q, e.g. "Q12" gives 12.
                                    intTempQty = Val(strBarcodeIn.Substring(1, strBarcodeIn.Length - 1))
                                    blnFoundQ = True
                                Else  ' second quantity suggests that the multiplier is being read
                                    ' A further Q right after the first adds to the running
                                    ' amount, e.g. Q5 then Q2 makes 7 before it is applied.
                                    intTempQty = intTempQty + Val(strBarcodeIn.Substring(1, strBarcodeIn.Length - 1))
                                End If
                            Else
                                ' A quantity code that comes before any matched item has nothing
                                ' to apply to and is skipped.
                                intTempQty = 0
                                Continue For
                            End If
                        Else
                            intTempQty = 0
                            blnFoundQ = False
                        End If

                    Case Else
                        intTempQty = 1
                        blnFoundQ = False
                End Select

                ' For a quantity, the lookup reuses the previous item's number, so it lands on
                ' that item's line instead of searching for the Q code itself.
                If Not blnFoundQ Then objSelItem = New ClsDEPSelItem Else strPFXLook = objSelItem.StrItemNum

                'check barcode against itemnumber and assign quantity to selitems 
                blnUnitMismatch = False
                ' The unit passed is always "0"; an item not yet on a line is first added with "0"
                ' as its quantity, and then the amount below is applied.
                If FindItemInSelItems(strPFXLook, "0", objSelItem) Then ' accounts for 0 being passed
                    blnFoundItem = True
                    ' Rows in DtItems are indexed by the same position as Item(), so the two must
                    ' describe the same line in the same order.
                    For intCnt2 As Integer = 0 To mobjSelItems.IntCount - 1
                        'if the ssk=codes match
                        If mobjSelItems.Item(intCnt2).StrItemNum = objSelItem.StrItemNum Then
                            'if the (unit) ssk=match then
                            If mobjSelItems.Item(intCnt2).StrUnit = objSelItem.StrUnit Then
                                'assign quantity
                                If Not blnFoundQ Then
                                    ' An item code adds its amount, so one UPC scanned three times
                                    ' gives 3, while a Code 39 item code adds 0.
                                    mobjSelItems.DtItems.Rows(intCnt2)("Qty") += intTempQty
                                ElseIf Val(mobjSelItems.Item(intCnt2).StrQty) > 0 Then
                                    ' The item scan just before this Q already added 1, so the Q
                                    ' amount minus 1 is added; for a new item, UPC then Q3 gives 1
                                    ' + 2 = 3.
                                    mobjSelItems.DtItems.Rows(intCnt2)("Qty") += intTempQty - 1
                                Else
                                    ' A line still at 0, as after a Code 39 item code, takes the Q
                                    ' amount directly: item code then Q5 gives 5.
                                    mobjSelItems.DtItems.Rows(intCnt2)("Qty") = intTempQty
                                End If
                                ' Exit For stops at the first matching line, so the amount is
                                ' applied once.
                                Exit For
                            ElseIf mobjSelItems.Item(intCnt2).StrUnit = "0" Then
                                'assign quantity where unit is 0
                                If Not blnFoundQ Then
                                    ' A line stored with unit "0" takes the amount the same way as
                                    ' an exact unit match.
                                    mobjSelItems.DtItems.Rows(intCnt2)("Qty") += intTempQty
                                ElseIf Val(mobjSelItems.Item(intCnt2).StrQty) > 0 Then
                                    mobjSelItems.DtItems.Rows(intCnt2)("Qty") += intTempQty - 1
                                Else
                                    mobjSelItems.DtItems.Rows(intCnt2)("Qty") = intTempQty
                                End If
                                Exit For
                            End If
                            blnUnitMismatch = True
                        End If
                    Next
                End If

            Next

            ' Sets the item count, then fills blank descriptions with "Item Not In File" and blank
            ' units with "0", and totals the pieces from each line's quantity.
            lblItemCnt.Text = mobjSelItems.IntCount
            Dim intPieces As Integer = 0

            For intCnt3 As Integer = 0 To mobjSelItems.IntCount - 1
                'cleanup unknown items
                If mobjSelItems.Item(intCnt3).StrItemDesc = StrNull Then mobjSelItems.Item(intCnt3).StrItemDesc = "Item Not In File"
                If mobjSelItems.Item(intCnt3).StrUnit = StrNull Then mobjSelItems.Item(intCnt3).StrUnit = "0"
                intPieces = intPieces + Val(mobjSelItems.Item(intCnt3).StrQty)
            Next
            lblPieceCnt.Text = intPieces

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks each character in turn with IsNumeric and returns False at the first that fails. An
    ''' empty string gives True; any exception returns False with mstrError set.
    ''' </summary>
    Private Function ValidateBarcode(pstrbarcode As String) As Boolean
        'purpose; To validate that the barcode is the correct type
        'rule is: only integers allowed. 
        ' if it fails return false
        Try
            For intCnt As Integer = 0 To pstrbarcode.Trim.Length - 1
                If Not IsNumeric(CChar(pstrbarcode.Substring(intCnt, 1))) Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns False on every path and leaves pobjItem unchanged.
    ''' </summary>
    Private Function FindBarcodeInSelItems(pstrBarcode As String, pstrUnit As String, ByRef pobjItem As ClsDEPSelItem) As Boolean
        'purpose: Try to find the barcode in selitems. 
        Try
            Dim objSelI As New ClsDEPSelItem

            Return False

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Private Function FindItemInSelItems(pstrBarcode As String, pstrUnit As String, ByRef pobjItem As ClsDEPSelItem) As Boolean
        'purpose: Find the item of the barcode (or item number) in selitems, adding it with no
        'quantity when it is not there yet. An item not in the items file is taken only when the
        'settings add such items.
        Try
            Dim objSelI As New ClsDEPSelItem
            Dim objITM As New ClsSQLItem

            ' objITM.StrItemNum is read after this call, so the call is what sets the item number
            ' used below. A result starting with "New Item" means the code isn't in the items
            ' file, and with BlnAddItemsNotInFile off, ProcessScanCodes applies nothing for that
            ' code.
            If objITM.FindViaCALRODORLogic(pstrBarcode).StartsWith("New Item") AndAlso Not ObjSettings.BlnAddItemsNotInFile Then Return False
            ' LoadItems runs before the search, and a match needs both the item number and the
            ' unit.
            mobjSelItems.LoadItems()
            For intCnt As Integer = 0 To mobjSelItems.IntCount - 1
                objSelI = mobjSelItems.Item(intCnt)
                If objSelI.StrItemNum = objITM.StrItemNum AndAlso objSelI.StrUnit = pstrUnit Then
                    pobjItem = objSelI
                    Return True
                End If
            Next
            ' The new line from AddNew goes back through pobjItem, so the caller has a line
            ' whenever this returns True.
            pobjItem = mobjSelItems.AddNew(objITM.StrItemNum, pstrUnit, "0")
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function FindItemInItemsFile(pstrBarcode As String, pstrUnit As String, ByRef pobjItem As ClsDEPSelItem) As Boolean
        'purpose: Try to find the itemnumber of the barcode. 
        Dim strItemNo As String
        Dim objSelI As ClsDEPSelItem

        Try
            'initialize return object
            objSelI = New ClsDEPSelItem

            ' First try and find it when truncated
            If pstrBarcode.Length = 8 And pstrBarcode.Substring(6, 1) = "0" Then
                strItemNo = pstrBarcode.Substring(0, 6)
            Else
                mstrMessage = "Not in CALRODOR Number format so try and find it as is."
                Return False
            End If
            pobjItem = New ClsDEPSelItem

            ' Both branches end in False; on this path pobjItem is given a new empty line.
            Return False

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

#End Region
    ''' <summary>
    ''' Saves the lines in mobjSelItems as a new order under the next order number and stores that
    ''' number in settings.
    ''' </summary>
    Private Function SaveData() As Boolean
        'purpose; to save the (order,item,qty) (pda to pda)
        Try

            ' The number is raised before saving, e.g. 41 becomes 42 and the order is saved as 42.
            ' If SaveOrder fails, the raised value stays in ObjSettings, but SaveSettings is not
            ' reached.
            ObjSettings.IntLastOrderNumber = ObjSettings.IntLastOrderNumber + 1
            ' The label shows the number and is also the text saved as the order number; the item
            ' and piece counts come from the labels set by the read step.
            lblSeqNo.Text = CStr(ObjSettings.IntLastOrderNumber)

            'save order
            Dim objOrder As New ClsDEPOrder With {.mstrCustNumber = ObjSettings.StrCustNo,
                                                    .mstrOrderNumber = lblSeqNo.Text,
                                                    .mstrOrderType = "Order",
                                                    .mstrRoute = "",
                                                    .mstrMessage = "Pass-through",
                                                    .mstrExportStatus = "X",
                                                    .mstrOrderItemCnt = lblItemCnt.Text,
                                                    .mstrOrderPieceCnt = lblPieceCnt.Text
                                                    }

            'save order
            If Not objOrder.SaveOrder(mobjSelItems) Then Throw New Exception(objOrder.StrError)
            StrMessage("Saved order number " & lblSeqNo.Text & ". ")
            ' Writes back the same number read from the label; SaveSettings then stores it so the
            ' next retrieve continues from there.
            ObjSettings.IntLastOrderNumber = CInt(lblSeqNo.Text)
            ObjSettings.SaveSettings()


            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends the current selected order in ObjSettings, with its lines, to the host, then moves the
    ''' receive code on by one.
    ''' </summary>
    Private Function SendData() As Boolean
        'purpose; to send the codes (order,item,qty) (pda to PC)

        Try
            StrMessage("")
            'send the order just saved, with its lines
            If Not ObjSettings.ObjSelOrder.LoadLines OrElse Not ObjSettings.ObjSelOrder.SendCurrentOrder Then Throw New Exception(ObjSettings.ObjSelOrder.StrError)

            'increment the receive code
            ObjSettings.StrRCVCode = Val(ObjSettings.StrRCVCode) + 1
            ' OrElse above means a failed LoadLines skips the send, and both failures report
            ' ObjSelOrder.StrError. StrRCVCode is text read with Val, so "7" becomes 8, and
            ' SaveModeSettings stores it.
            ObjSettings.SaveModeSettings()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Resets the data fields and counts before a read; ProcessScanCodes relies on mobjSelItems
    ''' being Nothing here to start a new set of lines.
    ''' </summary>
    Private Function ClearUI() As Boolean
        Try
            'initialize variables
            mclsBarCodes = Nothing
            mobjSelItems = Nothing
            lblItemCnt.Text = "0"
            lblPieceCnt.Text = "0"
            lblSeqNo.Text = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Clears the source that BtnRetrieve_Click read from, chosen by the same IntScanType. The wait
    ''' cursor is put back only on success, so the caller resets it on failure.
    ''' </summary>
    Private Function ClearData() As Boolean
        'purpose; to delete the (order,item,qty) (from scanner file or phone data)
        Try
            Cursor = Cursors.WaitCursor

            StrMessage("")
            ' clear the input data
            Select Case ObjSettings.IntScanType
                Case enumScannerTypes.Opticon_1D  'Scanner
                    If Not Clear() Then Throw New Exception(mstrError)
                Case enumScannerTypes.Text_File  'From text file
                    If Not ClearDataViaText() Then Throw New Exception(mstrError)
                Case enumScannerTypes.ASCII_CSV_File  'From CSV
                    If Not ClearDataViaCSV() Then Throw New Exception(mstrError)
                Case Else
                    Throw New Exception("Load Method not available.")
            End Select

            Cursor = Cursors.Arrow
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Erases the codes on the scanner. ClearDevice returns 0 on success, 1 when the device can't
    ''' be initialized and 2 when clearing fails.
    ''' </summary>
    Private Function Clear() As Boolean
        'purpose; to clear the scancodes on the scanner
        Dim lngCommPort As Long
        Dim lngRCode As Long = -1

        Try
            'initialize ui
            lngCommPort = Val(ObjSettings.StrColDevPort)
            StrMessage("")

            'clear data
            lngRCode = ClearDevice(lngCommPort)
            ' These messages show the result at once; for any code but 0, ProcessReturnCode then
            ' throws and the catch replaces the text with its error.
            Select Case lngRCode
                Case 0 'Success
                    StrMessage("Data clear successfully!")
                Case 1 ' Could not init device
                    StrMessage("Could not initialize the device at comm port " & lngCommPort)
                Case 2 ' Clear unsuccessful
                    StrMessage("Could not clear the data on the device at comm port " & lngCommPort)
                Case Else
                    StrMessage("Could not clear the data on the device at comm port " & lngCommPort)
            End Select
            'check return code
            If Not ProcessReturnCode("C", lngRCode) Then Throw New Exception(mstrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the text file so the next retrieve doesn't read the same codes again; File.Delete
    ''' doesn't throw for a file that is already gone, so a missing file counts as cleared.
    ''' </summary>
    Private Function ClearDataViaText() As Boolean
        'purpose; to clear the scancodes in the text file
        Dim strPathAndFile As String

        Try
            'initialize UI
            strPathAndFile = ObjSettings.StrPathFileLoadText
            StrMessage("")

            Try
                File.Delete(strPathAndFile)
            Catch ex As Exception
                ' The inner catch swaps the system message for one that names the file.
                Throw New Exception("Could not delete file " & strPathAndFile)
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does the same as ClearDataViaText for the file in StrPathFileLoadCSV.
    ''' </summary>
    Private Function ClearDataViaCSV() As Boolean
        'purpose; to clear the scancodes in the csv file
        Dim strPathAndFile As String

        Try
            'initialize UI
            strPathAndFile = ObjSettings.StrPathFileLoadCSV
            StrMessage("")

            Try
                File.Delete(strPathAndFile)
            Catch ex As Exception
                Throw New Exception("Could not delete file " & strPathAndFile)
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns a scanner return code into a message or an error. Code 0 shows a message chosen by
    ''' pstrMode ("R" for read, "C" for clear); 1 means not connected, 2 means no data, and any
    ''' other value means a lost connection, with the code shown. Returns False with mstrError set
    ''' for every nonzero code.
    ''' </summary>
    Private Function ProcessReturnCode(pstrMode As String, plngRCode As Long) As Boolean
        'purpose; to process the return codes from the scanner
        Try
            Select Case plngRCode

                Case 0  'no error
                    Select Case pstrMode
                        Case "R" 'Success
                            StrMessage("Data received successfully!")
                        Case "C"
                            StrMessage("Data clear successfully!")
                        Case Else
                            StrMessage("Success.")
                    End Select
                Case 1 ' Scanner is not connected
                    Throw New Exception("Scanner is not connected at port " & mlngCommPort & ".")
                Case 2 ' No data exists on scanner. 
                    Throw New Exception("No data exists on scanner.")
                Case Else
                    Throw New Exception("Scanner lost connection, restart " & gstrAppName & ". (Error#: " & plngRCode & ")")
            End Select

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region 'Retrieving codes


#Region "Order Sheets"

    Private Sub BtnOrdSheet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOrdSheet.Click
        'purpose; show order sheets
        Try
            ' The button that raises this is hidden at load.
            StrMessage("Order sheets are unavailable in this version.")
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

#End Region 'Order Sheets

#Region "Help Routines"
    ''' <summary>
    ''' Opens the pass-through help PDF: first the support path with "Start.pdf" replaced by the
    ''' pass-through file name, then, if that fails, the copy in the install folder's DEPHelp
    ''' folder.
    ''' </summary>
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        'purpose; to show the help file
        Dim strFileName As String
        Dim strFilepathAndName As String

        Try
            strFileName = "DEPPassthrough.pdf"
            strFilepathAndName = ObjSettings.StrInstallPath & "DEPHelp\" & strFileName
            ' If gstrSupportPath has no "Start.pdf", Replace leaves it unchanged, and that path is
            ' the one opened.
            Dim strSupportFilePathandFile As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-Passthrough.pdf")


            Try
                Process.Start(strSupportFilePathandFile)

            Catch ex As Exception
                mstrError = ex.Message
                ' The fallback is tried only when the first Process.Start throws; if neither file
                ' opens, the user is told the help is not installed.
                If File.Exists(strFilepathAndName) Then
                    Process.Start(strFilepathAndName)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try
        Catch ex As Exception
            Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Sub BtnHelp_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.MouseHover
        'purpose; to show the user what the button is supposed to do on hover
        Dim strTemp As String = "Click to display help in PDF format.  Adobe reader will be needed to view the help file."
        Try
            StrMessage(strTemp)
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub

    Private Sub BtnHelp_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.MouseLeave
        'purpose; clear the bottom text when the mouse leavesthe botton
        Try
            ' The label is set directly, so the color from the last message stays.
            lblMessage.Text = ""
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub
#End Region


#Region "MessageBar"
    ''' <summary>
    ''' Writes to the bottom message bar: any pintColor above 0 marks an error, shown in red with
    ''' "Error : " in front, and 0 shows the text in black.
    ''' </summary>
    Private Sub StrMessage(pstrMessage As String, Optional pintColor As Integer = 0)
        'used to give feedback on a message bar.
        Dim clrNormal As Color = Color.Black
        'purpose; to show a message on the bottom line of the screen
        If pintColor > 0 Then  'error case
            ' A blank error leaves the previous text in place but still turns it red.
            If pstrMessage.Trim.Length > 0 Then   'blank message case
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else 'Normal case
            If pstrMessage.Trim.Length > 0 Then  'blank message case
                lblMessage.Text = pstrMessage
            Else
                ' A blank normal message clears the bar, which is how callers wipe it with
                ' StrMessage("").
                lblMessage.Text = ""
            End If

        End If
        lblMessage.ForeColor = If(pintColor > 0, Color.Red, clrNormal)


    End Sub
    ''' <summary>
    ''' Puts the message on the bar and in a message box titled with the app name plus "- Error" or
    ''' "- Message"; the bar's color is left as it was, and a blank message does nothing at all.
    ''' </summary>
    Private Sub StrMessageBox(pstrMessage As String, Optional pintColor As Integer = 0)
        'purpose; show the main message

        'purpose; to show a message on the bottom line of the screen
        If pstrMessage.Trim.Length = 0 Then Exit Sub


        If pintColor > 0 Then  'error case
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")

        End If


    End Sub
#End Region


    ''' <summary>
    ''' With BlnScreenRotate set, subscribes DetectScreenRotation to the system
    ''' DisplaySettingsChanged event, which is raised when display settings such as orientation
    ''' change.
    ''' </summary>
    Private Sub InitTabletEvents()
        'this is the old code to be used to integrate with ScreenRotate
        Try
            StrMessage("Initializing Tablet Functions...")
            'only put in this routine is needed. need to set imcludescreenrotaion true
            If ObjSettings.BlnScreenRotate Then
                AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each display settings change and shows gobjSettings.Orientation on the message bar;
    ''' any error goes to a message box.
    ''' </summary>
    Private Sub DetectScreenRotation(ByVal sender As Object, ByVal e As EventArgs)
        'this routine detects the orientation of the tablet if screenrotate is set in the settings.
        'if ScreenRotate is set in the settings (this will be done manually) then
        'This code is active and will detect screen rotation
        Dim rect As Rectangle

        Try
            'Display the orientation
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation)

            'This is an option if you need it.
            rect = Screen.GetBounds(Screen.PrimaryScreen.Bounds)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

End Class
