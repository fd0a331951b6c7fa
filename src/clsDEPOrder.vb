' Turns fixed-width order records into order data held in this object, and passes finished orders
' to the shared order object in ObjSettings. Records are read line by line and dispatched on their
' first character. "H" fills the header fields through InternalLoadHeader, "I" builds a line
' through InternalLoadItemLine and the Validate functions, and "W" sets the default warehouse in
' ObjSettings. ExtractOrderFromRCVFile splits a multi-order file at each header and names every
' order with CreateNewOrderFilename; the two Load methods read that name layout back. Most methods
' catch their own errors and report them through StrError and mstrMessage, a text log builds up in
' StrLog, and a grid's table can be written out as a CSV file.
Imports System.IO

Public Class ClsDEPOrder

    ''' <summary>
    ''' Last error text. Most methods overwrite it, but the Internal load functions append to it
    ''' with +=, so it can still hold text from earlier calls.
    ''' </summary>
    Private mstrError As String = ""
    '-----------------------------------------------------------------
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property
    Private mstrMessage2 As String = ""
    '-----------------------------------------------------------------
    Public Property StrMessage2() As String
        Get
            Return mstrMessage2
        End Get
        Set(ByVal Value As String)
            mstrMessage2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Grows by one line per AddToLog call until ClearLog empties it, which the constructor also
    ''' does.
    ''' </summary>
    Private mstrLog As String = ""
    '-----------------------------------------------------------------
    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property
    '-----------------------------------------------------------
    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    '-----------------------------------------------------------
    Private Sub AddToLog(ByVal pstrMessage)
        ' Each message ends with a CR-LF pair, so StrLog reads as one message per line.
        Try
            '-global log
            mstrLog += pstrMessage & vbCrLf

        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' Created on the first read of ObjLines if it is still Nothing, so readers of the property
    ''' never get Nothing. Setting it to Nothing and reading it again yields a fresh, empty
    ''' collection.
    ''' </summary>
    Private mobjLines As ClsDEPOrderLines
    '-----------------------------------------------------------------
    Public Property ObjLines() As ClsDEPOrderLines
        Get
            If mobjLines Is Nothing Then
                mobjLines = New ClsDEPOrderLines
            End If

            Return mobjLines
        End Get
        Set(ByVal Value As ClsDEPOrderLines)
            mobjLines = Value
        End Set
    End Property

    ''' <summary>
    ''' Name passed to the last Load call, kept exactly as given.
    ''' </summary>
    Public mstrOldFileName As String = StrNull
    ''' <summary>
    ''' First character of an order file name, read back by the Load methods and written first by
    ''' CreateNewOrderFilename.
    ''' </summary>
    Public mstrExportStatus As String = "H"
    Public mstrOrderNumber As String = StrNull
    ''' <summary>
    ''' Set to "C" by InternalLoadHeader for a route starting with "CR". ValidateCreditReason2 reads
    ''' it, and it supplies the type character in the file name.
    ''' </summary>
    Public mstrOrderType As String = "O"
    ''' <summary>
    ''' Line and piece counts for the file name. While they are still StrNull,
    ''' CreateNewOrderFilename computes them from the lines.
    ''' </summary>
    Public mstrOrderItemCnt As String = StrNull
    Public mstrOrderPieceCnt As String = StrNull
    Public mstrNewFileName As String = StrNull

    Public mstrWarehouse As String = StrNull
    ''' <summary>
    ''' Third character of a "CR" route, and blank for any other route.
    ''' </summary>
    Public mstrDefReason As String = StrNull

    ''' <summary>
    ''' After the one-character record type, a header record holds these fields in this order:
    ''' salesman 6, zeroes 2, customer 6, ship-to 2, message 23, create date 6, route 6 and PO
    ''' number 22. With these widths the fields start at offsets 1, 7, 9, 15, 17, 40, 46 and 52.
    ''' </summary>
    Public mstrRcdType As String = StrNull
    Public mintRcdTypeLength As Integer = 1

    Public mstrSlsmnNo As String = StrNull
    Public mintSlsmnNoLength As Integer = 6

    Public mstrZeroes As String = StrNull
    Public mintZeroesLength As Integer = 2

    Public mstrCustNumber As String = StrNull
    Public mintCustNumberLength As Integer = 6

    Public mstrShipTo As String = StrNull
    Public mintShipToLength As Integer = 2

    Public mstrMessage As String = StrNull
    Public mintMessageLength As Integer = 23

    Public mstrCreateDate As String = StrNull
    Public mintCreateDateLength As Integer = 6

    Public mstrRoute As String = StrNull
    Public mintRouteLength As Integer = 6

    Public mstrPONumber As String = StrNull
    Public mintPONumberLength As Integer = 22

    Public mstrSource As String = "D"
    Public mintSourceLength As Integer = 1

    '--------------------------------------------------------------------------------
    Public Sub New()
        ' Field initializers have already run here, so mobjLines is still Nothing and every new
        ' instance creates its lines collection. Each construction also increments the shared
        ' ObjSettings.intOrderInstance counter.
        Try
            Me.ClearLog()
            Me.AddToLog("clsDEPOrder : New.")
            ObjSettings.intOrderInstance += 1
            If mobjLines Is Nothing Then
                Me.AddToLog("...create order lines object.")
                mobjLines = New ClsDEPOrderLines()
            End If
        Catch ex As Exception
            Me.AddToLog("***" + ex.Message)
        End Try
    End Sub
    '--------------------------------------------------------------------------------
    Public Sub Cleanup()
        ' Logs the line count before and after mobjLines.Cleanup, so the log shows what Cleanup
        ' left behind.
        Try
            Me.AddToLog("clsDEPOrder : Cleanup")
            If Not mobjLines Is Nothing Then
                Me.AddToLog("...order lines: " + CStr(mobjLines.Count))
                mobjLines.Cleanup()
                Me.AddToLog("...lines cleared: " + CStr(mobjLines.Count))

            End If
        Catch ex As Exception
            Me.AddToLog("***" + ex.Message)
        End Try
    End Sub

    Public Function SaveOrder(ByRef pobjItems As ClsDEPSelItems) As Boolean
        Try
            ' Header fields are copied into a new shared ObjSelOrder, which saves as a new order
            ' with the items as its lines. A failure ends here with False and the error also
            ' placed in mstrMessage.
            ObjSettings.ObjSelOrder = New ClsSQLOrder
            ' IntType 0 and these four header fields are the only values copied. Ship-to, PO
            ' number and create date are not passed to the shared order.
            ObjSettings.ObjSelOrder.IntType = 0
            ObjSettings.ObjSelOrder.StrCustNum = Me.mstrCustNumber
            ObjSettings.ObjSelOrder.StrSlsrep = Me.mstrSlsmnNo
            ObjSettings.ObjSelOrder.StrMessage = Me.mstrMessage
            ObjSettings.ObjSelOrder.StrRoute = Me.mstrRoute
            If ObjSettings.ObjSelOrder.SaveOrder Then
                Me.AddToLog("saved order")
            Else
                Me.AddToLog("couldn't save order")
                Throw New Exception(ObjSettings.ObjSelOrder.StrError)
            End If
            ' Lines are added only after the header save succeeds, one per item, with indexes 0 to
            ' IntCount-1. Val turns the quantity text into a number, so "012" becomes 12 and
            ' non-numeric text becomes 0. The first AddItem that returns False stops the loop
            ' through the catch.
            For intCnt As Integer = 0 To pobjItems.IntCount - 1
                With pobjItems.Item(intCnt)
                    If Not ObjSettings.ObjSelOrder.ObjLines.AddItem(.StrItemNum, Val(.StrQty), .StrUnit) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
                End With
            Next

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Me.mstrMessage = mstrError
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves whatever ObjSettings.ObjSelOrder currently holds. The outcome of that save goes only
    ''' to the log, and False comes back only when an exception is thrown, for example when
    ''' ObjSelOrder is Nothing.
    ''' </summary>
    Public Function SaveOrder(ByVal pstrFilename As String, ByRef pobjLines As ClsDEPOrderLines) As Boolean
        Try

            If ObjSettings.ObjSelOrder.SaveOrder Then
                Me.AddToLog("saved order")
            Else
                Me.AddToLog("couldn't save order")
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Public Function LoadSavedOrder(ByVal pstrFilename As String) As Boolean
        Try

            Me.mstrMessage = ""

            Me.mstrOldFileName = pstrFilename
            Dim lstrDir As String = ObjSettings.StrLocalSavePath
            Dim lstrPath As String = lstrDir + Chr(92) + pstrFilename
            ' The folder is created if absent, so a missing folder ends in the same "doesn't
            ' exist" error as a missing file.
            If Not Directory.Exists(lstrDir) Then Directory.CreateDirectory(lstrDir)
            If Not File.Exists(lstrPath) Then Throw New Exception("Order doesn't exist, can't load it.")

            ' The file name carries the header keys: character 0 is the export status, 1-6 the
            ' customer, 7-12 the order number and 13 the type. This is the layout
            ' CreateNewOrderFilename writes. A name under 14 characters makes Substring throw, and
            ' the call returns False.
            Me.mstrExportStatus = pstrFilename.Substring(0, 1)
            Me.mstrCustNumber = pstrFilename.Substring(1, 6)
            Me.mstrOrderNumber = pstrFilename.Substring(7, 6)
            Me.mstrOrderType = pstrFilename.Substring(13, 1)
            ' An "H" record in the file overwrites the customer number taken from the name, and a
            ' "CR" route can change the type to "C".
            If Not Me.InternalLoadFromFile(lstrPath) Then Throw New Exception("Order failed to load. " + Me.mstrError)

            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function LoadOrderFromFile(ByVal pstrFilename As String) As Boolean
        Try

            Me.mstrMessage = ""

            Me.mstrOldFileName = pstrFilename

            ' Same steps as LoadSavedOrder, except that the file is looked up in the local export
            ' folder.
            Dim lstrDir As String = ObjSettings.StrLocalExportPath
            Dim lstrPath As String = lstrDir + Chr(92) + pstrFilename
            If Not Directory.Exists(lstrDir) Then Directory.CreateDirectory(lstrDir)
            If Not File.Exists(lstrPath) Then Throw New Exception("Order doesn't exist, can't load it.")

            Me.mstrExportStatus = pstrFilename.Substring(0, 1)
            Me.mstrCustNumber = pstrFilename.Substring(1, 6)
            Me.mstrOrderNumber = pstrFilename.Substring(7, 6)
            Me.mstrOrderType = pstrFilename.Substring(13, 1)
            If Not Me.InternalLoadFromFile(lstrPath) Then Throw New Exception("Order failed to load. " + Me.mstrError)

            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function InternalLoadFromFile(ByVal pstrPathFile As String) As Boolean
        Try

            Dim lstrRecord As String = ""
            Dim lintPos As Integer = 0
            Dim lstrValue As String = ""

            Dim lsrFromFile As StreamReader = File.OpenText(pstrPathFile)
            ' Peek returns -1 at end of stream, so the loop stops after the last line.
            Do While lsrFromFile.Peek <> -1
                lintPos = 0
                lstrRecord = lsrFromFile.ReadLine
                Try
                    ' An empty line makes Substring throw, and the inner catch then leaves the
                    ' loop, so records after it are not read. The function still returns True in
                    ' that case.
                    lstrValue = lstrRecord.Substring(lintPos, Me.mintRcdTypeLength)
                    Me.mstrRcdType = lstrValue.PadLeft(Me.mintRcdTypeLength)
                    ' Records of any other type are skipped. Item lines join the lines of whatever
                    ' was loaded before them, and their credit-reason handling depends on the
                    ' order type the preceding header set.
                    If Me.mstrRcdType = "H" Then
                        InternalLoadHeader(lstrRecord)
                    ElseIf mstrRcdType = "I" Then
                        InternalLoadItemLine(lstrRecord)
                    ElseIf mstrRcdType = "W" Then
                        InternalLoadWarehouse(lstrRecord)
                    End If
                Catch ex As Exception
                    Exit Do
                End Try

            Loop

            ' Reached whether the loop ended at end of file or through the inner catch.
            lsrFromFile.Close()
            lsrFromFile.Dispose()
            lsrFromFile = Nothing

            Return True
        Catch ex As Exception
            Me.mstrError = "InternalLoadFromFile-" + ex.Message
            Return False
        End Try
    End Function

    Private Function InternalLoadWarehouse(ByVal pstrLine As String) As Boolean
        Try
            Try
                ' Everything after the type character is taken whole, so "WMAIN" sets the default
                ' warehouse to "MAIN" for the whole program through ObjSettings. A "W" alone gives
                ' an empty name. The inner catch records a failure, but the function still returns
                ' True.
                ObjSettings.StrDefaultWarehouse = pstrLine.Substring(1, pstrLine.Length - 1)
            Catch ex As Exception
                mstrError = ex.Message
            End Try
            Return True
        Catch ex As Exception
            mstrError += "InternalLoadWarehouse-" + ex.Message
            Return False
        End Try
    End Function
    Private Function InternalLoadHeader(ByVal pstrLine As String) As Boolean
        Try
            ' Each field sits in its own Try, and lintPos advances before each read. A line that
            ' ends early therefore gives the catch defaults to the missing fields without shifting
            ' the fields that were read.
            Dim lintPos As Integer = 0
            Dim lstrValue As String = ""

            ' ------------------------   Salesman 6
            Try
                lintPos += Me.mintRcdTypeLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintSlsmnNoLength)
                lstrValue = lstrValue.PadLeft(Me.mintSlsmnNoLength)
                ' Padding on the left and then replacing every space with "0" turns "  1234" into
                ' "001234". Spaces inside the value become zeros as well.
                lstrValue = lstrValue.Replace(" ", "0")
                Me.mstrSlsmnNo = lstrValue
            Catch ex As Exception
                Me.mstrSlsmnNo = "      "
            End Try

            ' ------------------------   Zeroes 2
            Try
                lintPos += Me.mintSlsmnNoLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintZeroesLength)
                lstrValue = lstrValue.PadLeft(Me.mintZeroesLength)
                lstrValue = lstrValue.Replace(" ", "0")
                Me.mstrZeroes = lstrValue
            Catch ex As Exception
                Me.mstrZeroes = "00"
            End Try

            ' ------------------------   customer no 6
            Try
                lintPos += Me.mintZeroesLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintCustNumberLength)
                lstrValue = lstrValue.PadLeft(Me.mintCustNumberLength)
                lstrValue = lstrValue.Replace(" ", "0")
                Me.mstrCustNumber = lstrValue
            Catch ex As Exception
                Me.mstrCustNumber = "000000"
            End Try

            ' ------------------------   ship to 2
            Try
                lintPos += Me.mintCustNumberLength
                ' Ship-to is kept exactly as read, with no padding or zero-filling.
                lstrValue = pstrLine.Substring(lintPos, Me.mintShipToLength)
                Me.mstrShipTo = lstrValue
            Catch ex As Exception
                Me.mstrShipTo = " "
            End Try

            ' ------------------------   MESSAGE 23
            Try
                lintPos += Me.mintShipToLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintMessageLength)
                ' From here on, text fields are padded on the right instead, so the message stays
                ' left-aligned at its full width.
                lstrValue = lstrValue.PadRight(Me.mintMessageLength)
                Me.mstrMessage = lstrValue
            Catch ex As Exception
                Me.mstrMessage = "                      "
            End Try

            ' ------------------------   createdate 6
            Try
                lintPos += Me.mintMessageLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintCreateDateLength)
                lstrValue = lstrValue.PadRight(Me.mintCreateDateLength)
                Me.mstrCreateDate = lstrValue
            Catch ex As Exception
                Me.mstrCreateDate = "      "
            End Try

            ' ------------------------   route 6

            Try
                lintPos += Me.mintCreateDateLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintRouteLength)
                lstrValue = lstrValue.PadRight(Me.mintRouteLength)
                Me.mstrRoute = lstrValue
                ' The route is padded to 6 before this test, so Substring(0, 2) and Substring(2,
                ' 1) cannot fail. A route of "CR5   " makes the order a credit ("C") with default
                ' reason "5". Any other route leaves the order type as it was.
                If Me.mstrRoute.Substring(0, 2) = "CR" Then
                    Me.mstrOrderType = "C"
                    Me.mstrDefReason = Me.mstrRoute.Substring(2, 1)
                Else
                    Me.mstrDefReason = ""
                End If
            Catch ex As Exception
                ' Only when the line is too short to hold a route is the type reset to "O", along
                ' with blanking the route and the reason.
                Me.mstrRoute = "      "
                Me.mstrOrderType = "O"
                Me.mstrDefReason = ""
            End Try

            ' ------------------------   PONumber 22
            Try
                lintPos += Me.mintRouteLength
                lstrValue = pstrLine.Substring(lintPos, Me.mintPONumberLength)
                lstrValue = lstrValue.PadRight(Me.mintPONumberLength)
                Me.mstrPONumber = lstrValue
            Catch ex As Exception
                Me.mstrPONumber = "                     "
            End Try

            Return True
        Catch ex As Exception
            Me.mstrError += "InternalLoadHeader-" + ex.Message
            Return False
        End Try
    End Function
    Private Function InternalLoadItemLine(ByVal pstrLine As String) As Boolean
        Try
            ' The new line object supplies most field widths, so the item layout comes from
            ' ClsDEPOrderLine rather than from this class.
            Dim lclnt As New ClsDEPOrderLine
            Dim lintPos As Integer = 0
            Dim lstrValue As String = ""

            ' ------------------------   Item No
            Try
                lintPos += lclnt.mintRcdTypeLength
                ' Thirteen characters are read for the item number and checked by ValidateItem,
                ' but only the first six are kept. The next field still starts mintItemNoLength
                ' characters after the record type.
                lstrValue = pstrLine.Substring(lintPos, 13)
                lclnt.mstrItemNo = ValidateItem(lstrValue, 13)
                lclnt.mstrItemNo = lclnt.mstrItemNo.Substring(0, 6)
            Catch ex As Exception
                lclnt.mstrItemNo = "000000"
            End Try

            ' ------------------------   Filler
            Try
                lintPos += lclnt.mintItemNoLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintFillerLength)
                lstrValue = lstrValue.PadRight(lclnt.mintFillerLength)
                lclnt.mstrFiller = lstrValue
            Catch ex As Exception
                lclnt.mstrFiller = "       "
            End Try

            ' ------------------------   Qty
            Try
                lintPos += lclnt.mintFillerLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintQtyLength)
                ' The six-character item number is passed to the validators only to name the item
                ' in their error texts.
                lclnt.mstrQty = ValidateQty(lstrValue, lclnt.mintQtyLength, lclnt.mstrItemNo)
            Catch ex As Exception
                lclnt.mstrQty = "001"
            End Try

            ' ------------------------   Sign
            Try
                lintPos += lclnt.mintQtyLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintSignLength)
                lclnt.mstrSign = ValidateSign(lstrValue, lclnt.mintSignLength, lclnt.mstrItemNo)
            Catch ex As Exception
                lclnt.mstrSign = "+"
            End Try

            ' ------------------------   Unit
            Try
                lintPos += lclnt.mintSignLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintUnitLength)
                lclnt.mstrUnit = ValidateUnit(lstrValue, lclnt.mintUnitLength, lclnt.mstrItemNo)
            Catch ex As Exception
                lclnt.mstrUnit = " "
            End Try

            ' ------------------------   Zeroes
            Try
                lintPos += lclnt.mintUnitLength
                ' The text read here is not used, but Substring still throws on a line that ends
                ' before this field. That sends such a line to the catch default instead of a
                ' generated string, here and for the blank field below.
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintZeroesLength)
                lclnt.mstrZeroes = ValidateZeroes(lclnt.mintZeroesLength)
            Catch ex As Exception
                lclnt.mstrZeroes = "00"
            End Try

            ' ------------------------   Price
            Try
                lintPos += lclnt.mintZeroesLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintPriceLength)
                lclnt.mstrPrice = ValidatePrice(lstrValue, lclnt.mintPriceLength, lclnt.mstrItemNo)
            Catch ex As Exception
                lclnt.mstrPrice = "00000"
            End Try
            Try
                ' The price text holds cents in its last two digits, so "01210" becomes 12.1. An
                ' "ERROR: ..." text from ValidatePrice has Val 0, which gives a price of 0.
                lclnt.msngPrice = CSng(Val(lclnt.mstrPrice) / 100)
            Catch ex As Exception
                lclnt.msngPrice = 0.0
            End Try

            ' ------------------------   Blank
            Try
                lintPos += lclnt.mintPriceLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintBlankLength)
                lclnt.mstrBlank = ValidateBlanks(lclnt.mintBlankLength)
            Catch ex As Exception
                lclnt.mstrBlank = " "
            End Try

            ' ------------------------   Credit reason
            Try
                lintPos += lclnt.mintBlankLength
                lstrValue = pstrLine.Substring(lintPos, lclnt.mintCReasonLength)
                ' The order type of the most recent header is passed, so an item line must come
                ' after the header it belongs to.
                lclnt.mstrCReason = ValidateCreditReason2(lstrValue, lclnt.mintCReasonLength, lclnt.mstrItemNo, Me.mstrOrderType)
            Catch ex As Exception
                lclnt.mstrCReason = " "
            End Try

            ' ObjLines is the property here, which recreates the collection if it was set to
            ' Nothing.
            ObjLines.Add(lclnt)
            lclnt = Nothing

            Return True
        Catch ex As Exception
            mstrError += "InternalLoadItem-" + ex.Message
            Return False
        End Try

    End Function

    Public Function ExtractOrderFromRCVFile(ByVal pstrPathFile As String) As Boolean
        Try

            Dim lstrRecord As String = ""
            Dim lintPos As Integer = 0
            Dim lstrValue As String = ""

            Dim lintCountOrders As Short = 0
            Dim lintCountSaves As Short = 0

            Dim lstrNewFilename As String = ""

            Dim lsrFromFile As StreamReader = File.OpenText(pstrPathFile)

            ' Order numbers continue from the value stored in ObjSettings. After each save, the
            ' incremented counter is written back with SaveSettings, so later calls and runs
            ' continue from it.
            Dim lintOrderNumber As Integer = ObjSettings.IntLastOrderNumber + 1
            mstrOrderNumber = lintOrderNumber

            ' For records H, I, I, H, I: the first "H" saves nothing because both counters are 0.
            ' The second "H" sees 1 order and 0 saves, so it saves the first order with its two
            ' lines before loading the new header. The block after the loop then saves the second
            ' order. A file with no "H" record saves nothing.
            Do While lsrFromFile.Peek <> -1

                lintPos = 0
                lstrRecord = lsrFromFile.ReadLine
                Try

                    lstrValue = lstrRecord.Substring(lintPos, Me.mintRcdTypeLength)
                    Me.mstrRcdType = lstrValue.PadLeft(Me.mintRcdTypeLength)
                    If Me.mstrRcdType = "H" Then
                        ' The counts differ only while a loaded header has not been saved, so the
                        ' previous order is written before its header fields are replaced.
                        If lintCountOrders <> lintCountSaves Then
                            ' ' -------------------- Save Order 
                            mstrOrderNumber = lintOrderNumber.ToString.PadLeft(3, "0")


                            ' Both counts are preset, so CreateNewOrderFilename does not compute
                            ' them from the lines. If IntLastOrderNumber is 41, the first order is
                            ' numbered 42, kept as "042" above and padded to "000042" in the file
                            ' name.
                            mstrOrderItemCnt = "00000"
                            mstrOrderPieceCnt = "00000"

                            lstrNewFilename = CreateNewOrderFilename()
                            SaveOrder(lstrNewFilename, ObjLines)
                            ' Fresh lines for the next order. The header sets the type only for a
                            ' route that starts with "CR", so it goes back to "O" here and a
                            ' credit type does not carry into later orders of the same batch.
                            ObjLines = Nothing
                            ObjLines = New ClsDEPOrderLines()
                            mstrOrderType = "O"

                            lintCountSaves += 1
                            lintOrderNumber += 1
                            ObjSettings.IntLastOrderNumber = lintOrderNumber
                            ObjSettings.SaveSettings()
                        End If

                        InternalLoadHeader(lstrRecord)
                        lintCountOrders += 1
                    ElseIf mstrRcdType = "I" Then

                        InternalLoadItemLine(lstrRecord)
                    ElseIf mstrRcdType = "W" Then
                        InternalLoadWarehouse(lstrRecord)

                    End If

                Catch ex As Exception
                    ' A record that cannot be read ends the loop, but the order being built is
                    ' still saved by the block below.
                    Exit Do
                End Try

            Loop

            ' Saves the last order of the file, which no later header triggers.
            If lintCountOrders <> lintCountSaves Then
                ' ' -------------------- Save Order 

                mstrOrderNumber = lintOrderNumber.ToString.PadLeft(3, "0")
                mstrOrderItemCnt = "00000"
                mstrOrderPieceCnt = "00000"

                lstrNewFilename = CreateNewOrderFilename()
                SaveOrder(lstrNewFilename, ObjLines)
                ObjLines = Nothing
                ObjLines = New ClsDEPOrderLines()

                lintCountSaves += 1
                lintOrderNumber += 1
                ObjSettings.IntLastOrderNumber = lintOrderNumber
                ObjSettings.SaveSettings()
            End If


            lsrFromFile.Close()
            lsrFromFile.Dispose()
            lsrFromFile = Nothing

            Return True
        Catch ex As Exception
            mstrError = "ExtractOrderFromRCVFile-" + ex.Message
            Return False
        End Try
    End Function

    Private Function CreateNewOrderFilename() As String
        ' Builds the name from export status, customer number, order number, type, line count and
        ' piece count, then adds ".ORD". With status "H", customer "1234", order "42" and type
        ' "O", the name starts "H001234000042O". On an exception, the part built so far is
        ' returned.
        Dim lstrNewFilename As String = ""
        Try

            ' --------------------------- Order status 1
            lstrNewFilename += Me.mstrExportStatus

            ' --------------------------- Customer number 6
            Dim lstrValue As String = Me.mstrCustNumber
            If Me.mstrCustNumber = StrNull Then Me.mstrCustNumber = ObjSettings.StrCustNo

            ' Values shorter than six are zero-padded on the left, and any spaces inside them also
            ' become zeros.
            If lstrValue.Trim.Length = 6 Then
                lstrNewFilename += lstrValue
            Else
                lstrValue = lstrValue.PadLeft(6)
                lstrValue = lstrValue.Replace(" ", "0")
                lstrNewFilename += lstrValue
            End If

            ' --------------------------- Order No.
            lstrValue = Me.mstrOrderNumber
            If lstrValue.Trim.Length = 6 Then
                lstrNewFilename += lstrValue
            Else
                lstrValue = lstrValue.PadLeft(6)
                lstrValue = lstrValue.Replace(" ", "0")
                lstrNewFilename += lstrValue
            End If

            ' --------------------------- Order type 
            lstrValue = Me.mstrOrderType
            ' Otherwise only the first character is used. An empty type makes Substring throw, and
            ' the name built so far is returned.
            If lstrValue.Trim.Length = 1 Then
                lstrNewFilename += lstrValue
            Else
                lstrValue = lstrValue.Substring(0, 1)
                lstrNewFilename += lstrValue
            End If
            ' --------------------------- Order type end

            ' --------------------------- ordwe ==> Line Item Count 3

            If Me.mstrOrderItemCnt = StrNull Then Me.mstrOrderItemCnt = Me.mobjLines.Count

            lstrValue = Me.mstrOrderItemCnt
            ' The count is padded to at least three characters, so 7 lines give "007". A longer
            ' value is appended without cutting.
            If lstrValue.Trim.Length = 3 Then
                lstrNewFilename += lstrValue
            Else
                lstrValue = lstrValue.PadLeft(3)
                lstrValue = lstrValue.Replace(" ", "0")
                lstrNewFilename += lstrValue
            End If

            ' --------------------------- ordwt ==> Piece Count 5

            If Me.mstrOrderPieceCnt = StrNull Then
                Dim lintPieceCnt As Integer = 0
                ' Lines are read with indexes 1 to Count, and their quantity texts are summed with
                ' Val. Quantities "012" and "003" give 15, which is written as "00015" below.
                For lintIndex As Integer = 1 To Me.mobjLines.Count
                    If Not Me.mobjLines.Item(lintIndex).mstrQty Is DBNull.Value Then
                        lintPieceCnt += Val(Me.mobjLines.Item(lintIndex).mstrQty)
                    End If
                Next
                Me.mstrOrderPieceCnt = lintPieceCnt
            End If

            lstrValue = Me.mstrOrderPieceCnt
            If lstrValue.Trim.Length = 5 Then
                lstrNewFilename += lstrValue
            Else
                lstrValue = lstrValue.PadLeft(5)
                lstrValue = lstrValue.Replace(" ", "0")
                lstrNewFilename += lstrValue
            End If

            ' --------------------------- ordwt ==> Piece Count  5 end

            lstrNewFilename += ".ORD"

            Return lstrNewFilename

        Catch ex As Exception
            mstrError = ex.Message
            Return lstrNewFilename
        End Try
    End Function

#Region " Data verifications "

    Private Function ValidateItem(ByRef pstrValue As String, ByVal pintLen As Integer) As String
        Try
            Dim lstrValue As String = ""
            Dim lstrReplacement As String = "0".PadLeft(6, "0")
            Dim lstrEmpty As String = " ".PadRight(7, " ")
            Dim lstrFilter As String = "9".PadLeft(pintLen, "9")

            If pstrValue = StrNull Then
                pstrValue = lstrReplacement + lstrEmpty
            End If

            ' Val reads the number at the start of the text. A value under 1, including text with
            ' no digits, becomes six zeros and seven spaces. A value with more than pintLen digits
            ' keeps only its first pintLen digits.
            lstrValue = pstrValue
            Dim lintValue As Long = Val(lstrValue)

            If lintValue < 1 Then
                lstrValue = lstrReplacement + lstrEmpty
            ElseIf lintValue.ToString.Length > pintLen Then
                lstrValue = lintValue.ToString.Substring(0, pintLen)
            End If

            ' Any other value keeps its original text, and its length is then brought to 13. A
            ' 13-character read such as "001234       " passes unchanged, and a value "12" becomes
            ' "000012" plus seven spaces.
            If lstrValue.Length < 6 Then
                lstrValue = lstrValue.PadLeft(6, "0")
                lstrValue += lstrEmpty
            ElseIf lstrValue.Length = 6 Then
                lstrValue += lstrEmpty
            ElseIf lstrValue.Length < 13 Then
                lstrValue = lstrValue.PadRight(13, " ")
            ElseIf lstrValue.Length <> 13 Then
                lstrValue = lstrValue.Substring(1, pintLen)
            End If

            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function

    Private Function ValidateQty(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim lstrValue As String = ""
            If pstrValue = StrNull Then
                pstrValue = "001"
            End If

            lstrValue = pstrValue
            ' Quantities outside 1 to 999 become "000". Others are zero-padded to pintLen, so "
            ' 12" becomes "012" when pintLen is 3.
            Dim lintValue As Integer = Val(lstrValue)
            If lintValue < 1 Then
                lstrValue = "000"
            ElseIf lintValue > 999 Then
                lstrValue = "000"
            Else
                lstrValue = lintValue.ToString
                lstrValue = lstrValue.PadLeft(pintLen, "0")
            End If


            ' A result longer than three characters is cut to its first three and records an error
            ' naming the item.
            Select Case lstrValue.Length
                Case Is < 3
                    lstrValue = lstrValue.PadLeft(pintLen, "0")
                Case 3
                    lstrValue = lstrValue.Replace(" ", "0")
                Case Is > 3
                    mstrError = "Invalid Quantity for item " + pstrItem
                    lstrValue = lstrValue.Substring(0, 3)
                    lstrValue = lstrValue.Replace(" ", "0")
            End Select
            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function

    Private Function ValidateUnit(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim lstrValue As String = ""
            If pstrValue = StrNull Then
                pstrValue = " "
            End If

            lstrValue = pstrValue
            ' Only the digits 1 to 4 survive, as a single character. Anything else, including an
            ' empty or non-numeric unit, becomes one space.
            Dim lintValue As Integer = Val(lstrValue)
            If lintValue < 1 Then
                lstrValue = " "
            ElseIf lintValue > 4 Then
                lstrValue = " "
            Else
                lstrValue = lintValue.ToString
            End If

            '--------------------------------------------
            If lstrValue.Length = 1 Then
                lstrValue = lstrValue
            Else
                lstrValue = " "
            End If
            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function

    Private Function ValidatePrice(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim lstrValue As String = ""
            Dim lintDecPoint As Integer = 0
            Dim lintDollars As Integer = 0
            Dim lintCents As Integer = 0
            Dim intDecLen As Integer = 0

            If pstrValue = StrNull Then
                pstrValue = "00000"
                lstrValue = pstrValue
            ElseIf pstrValue = "0.00" Then
                pstrValue = "00000"
                lstrValue = pstrValue
            Else
                ' when coming from WINL580 this value has a decimal point (ex.: 12.10)
                lintDecPoint = pstrValue.IndexOf(".")
                ' With a point, "12.10" gives dollars 12, a cents length of 5 - 1 - 2 = 2 and
                ' cents 10, hence "01210". A single decimal such as "3.5" is padded to "50" cents,
                ' giving "00350".
                If lintDecPoint >= 0 Then
                    lintDollars = Val(pstrValue.Substring(0, lintDecPoint))
                    intDecLen = pstrValue.Length - 1 - lintDollars.ToString.Length
                    lintCents = Val(pstrValue.Substring(lintDecPoint + 1, intDecLen).PadRight(2, "0"))
                Else
                    ' Without a point, five characters are split 3 + 2 into dollars and cents, and
                    ' up to three characters are whole dollars, so "7" becomes "00700".
                    If pstrValue.Length = 5 Then
                        lintDollars = Val(pstrValue.Substring(0, 3))
                        lintCents = Val(pstrValue.Substring(3, 2))
                    ElseIf pstrValue.Length <= 3 Then
                        lintDollars = Val(pstrValue.Substring(0, pstrValue.Length))
                        lintCents = 0
                    Else
                        lintDollars = Val(pstrValue.Substring(0, 3))
                        lintCents = Val(pstrValue.Substring(3, pstrValue.Length))
                    End If
                End If

                lstrValue = lintDollars.ToString.PadLeft(3, "0") + lintCents.ToString.PadLeft(2, "0")

            End If


            Dim lintValue As Integer = Val(lstrValue)

            ' The rebuilt text is compared with pintLen. With a width of 5, "1234.5" becomes
            ' "123450" and is cut to "12345" with an error recorded, while a shorter result is
            ' replaced by "00000".
            Select Case lstrValue.Length
                Case Is < pintLen
                    mstrError = "Invalid Price for item " + pstrItem + "(" + lstrValue + "). Price not changed. "
                    lstrValue = "00000"

                Case pintLen
                    lstrValue = lstrValue.Replace(" ", "0")
                Case Else
                    mstrError = "Invalid Price for item " + pstrItem
                    lstrValue = lstrValue.Substring(0, pintLen)
                    lstrValue = lstrValue.Replace(" ", "0")

            End Select
            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function

    Private Function ValidateSign(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim lstrValue As String = "+"

            ' Only the exact texts "Credit" and "C" give "-". Every other value, blank included,
            ' gives "+".
            If pstrValue = "Credit" Or pstrValue = "C" Then
                lstrValue = "-"
            Else
                lstrValue = "+"
            End If

            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' Ignores the record's text and returns pintLen zeros, so a width of 2 gives "00".
    ''' </summary>
    Private Function ValidateZeroes(ByVal pintLen As Integer) As String
        Try
            Dim lstrValue As String = "0"
            If pintLen <> 1 Then
                lstrValue = lstrValue.PadLeft(pintLen, "0")
            End If

            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' Returns pintLen spaces whatever the record holds.
    ''' </summary>
    Private Function ValidateBlanks(ByVal pintLen As Integer) As String
        Try
            Dim lstrValue As String = " "
            If pintLen <> 1 Then
                lstrValue = lstrValue.PadRight(pintLen, " ")
            End If

            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try

    End Function

    Private Function ValidateCreditReason2(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String, _
                                            ByVal pstrOrderType As String) As String
        Try
            Dim lstrValue As String = " "
            If pstrValue = StrNull Then
                pstrValue = " "
            End If
            lstrValue = pstrValue

            ' For a credit order, a one-character reason is kept as read. Every other value is
            ' padded on the right to pintLen, so a non-credit reason keeps its text but gains
            ' trailing spaces.
            If pstrOrderType = "C" Then
                If lstrValue.Length <> 1 Then
                    lstrValue = lstrValue.PadRight(pintLen, " ")
                End If
            Else
                lstrValue = lstrValue.PadRight(pintLen, " ")
            End If

            Return lstrValue
        Catch ex As Exception
            mstrError = ex.Message
            Return "ERROR: " + mstrError
        End Try
    End Function

#End Region

    Function SaveOrderAsOS(ByVal pdg As System.Windows.Forms.DataGridView) As Boolean
        Try

            ' The CSV name is the RCV INI file name with ".INI" replaced by ".OS1". Replace is
            ' case-sensitive, so a lower-case extension leaves the name unchanged.
            Me.mstrNewFileName = ObjSettings.StrRCVINIFilename.Replace(".INI", ".OS1")

            ' WriteToFileCSV builds its path from mstrNewFileName, so the assignment above must
            ' come first.
            WriteToFileCSV(mstrNewFileName, pdg)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Me.mstrMessage = mstrError
            Return False
        End Try
    End Function
    '------------------------------------------------------------------------
    ' Purpose   :  creates a new csv file from the grid's data source
    '
    ' Accepts   :  pstrFile=file name
    '              dg - grid whose data table is written
    '
    ' Returns   :  true or false accordingly
    '------------------------------------------------------------------------
    Function WriteToFileCSV(ByVal pstrFile As String, ByVal dg As System.Windows.Forms.DataGridView) As Boolean
        Try

            Dim lstrDirectory As String = ObjSettings.StrOrderSheetPath
            Dim lstrPathfile As String = lstrDirectory + Chr(92) + Me.mstrNewFileName

            If Not Directory.Exists(lstrDirectory) Then Directory.CreateDirectory(lstrDirectory)
            ' An existing file of the same name is deleted first, so each call writes a complete
            ' new file.
            If File.Exists(lstrPathfile) Then File.Delete(lstrPathfile)

            ' DataSource is passed on as a DataTable, so a grid bound to a source of another type
            ' makes the conversion fail and the call return False.
            DataTable2CSV(dg.DataSource, lstrPathfile, ",")

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ' -----------------------------------------------------------------
    ' Purpose   : saves datatable content to a csv file
    '
    ' Accepts   : Datatable
    '             Csv full path file
    '             Char separator
    '
    ' Returns   : Nothing, errors are set in mstrError
    ' -----------------------------------------------------------------
    Sub DataTable2CSV(ByVal table As System.Data.DataTable, ByVal filename As String, ByVal sepChar As String)
        ' The writer is opened before the Try, so a failure to open the file reaches the caller.
        ' Once the file is open, the writer is closed in the second Try even when writing fails.
        Dim writer As StreamWriter = New StreamWriter(filename)
        Try
            ' first write a line with the columns name

            Dim sep As String = ""
            Dim builder As New System.Text.StringBuilder
            ' The separator starts empty and becomes sepChar after the first column, so no line
            ' starts with a separator: columns A and B give "A,B".
            For Each col As DataColumn In table.Columns
                builder.Append(sep).Append(col.ColumnName)
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString())

            ' then write all the rows
            For Each row As DataRow In table.Rows
                ' Each row restarts the separator and the builder, so every row holds one value
                ' per column, in header order.
                sep = ""
                builder = New System.Text.StringBuilder

                For Each col As DataColumn In table.Columns
                    builder.Append(sep).Append(row(col.ColumnName))
                    sep = sepChar
                Next
                writer.WriteLine(builder.ToString())
            Next
        Catch ex As Exception
            mstrError = ex.Message
        End Try
        Try
            writer.Close()
            writer.Dispose()
            writer = Nothing
        Catch ex As Exception

        End Try
    End Sub

End Class
