' Reads, rebuilds and writes fixed-width order files. Each file holds a warehouse (W) record, a
' header (H) record and item (I) records, and its file name encodes the customer, order number,
' order type and counts. LoadOrder and LoadSavedOrder cut those values out of the name, then
' InternalLoadFromFile hands each line to the header, item or warehouse parser, which fill the
' public fields and ObjLines. The SaveOrder overloads turn the fields back into records through
' CreateWarehouseRecord, CreateHeaderRecord and CreateDetailRecord, with the Validate functions
' forcing each field to its width. ExtractOrderFromRCVFile splits a received file holding several
' orders into one numbered file per header, and SaveToRCVFile appends a rewritten order to a
' received file. The warehouse value travels through the shared ObjSettings.StrDefaultWarehouse
' rather than a field, while mstrError and mstrMessage carry failure and status text to callers
' after a False return.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO

Public Class ClsDEPOrders

    ''' <summary>
    ''' Last error text; most methods overwrite it, while the header, item and warehouse parsers
    ''' append to it in their outer handlers, and callers read it after a False return.
    ''' </summary>
    Public mstrError As String = ""
    ''' <summary>
    ''' Name the order was loaded under; a save whose new name differs deletes the file of this name
    ''' from the export folder.
    ''' </summary>
    Public mstrOldFileName As String = StrNull
    ''' <summary>
    ''' First character of the order file name; it is read back from the name on load and defaults
    ''' to "H" otherwise.
    ''' </summary>
    Public mstrExportStatus As String = "H"
    ''' <summary>
    ''' Order number as text; CreateNewOrderFilename zero-pads it to six characters for the name,
    ''' and it is never written into the records themselves.
    ''' </summary>
    Public mstrOrderNumber As String = StrNull
    ''' <summary>
    ''' Order type, either a short code (O, C, L, A, R, P) or the long name; CreateHeaderRecord
    ''' picks the message prefix and route from it, detail records take their sign from it, and the
    ''' file name keeps its first character.
    ''' </summary>
    Public mstrOrderType As String = "O"
    ''' <summary>
    ''' Item and piece counts for the file name; while they equal StrNull, CreateNewOrderFilename
    ''' computes them from the lines and stores the result here.
    ''' </summary>
    Public mstrOrderItemCnt As String = StrNull
    Public mstrOrderPieceCnt As String = StrNull
    ''' <summary>
    ''' Name produced by the last save, compared with mstrOldFileName to decide whether the old file
    ''' is removed; WriteToFileCSV also takes its target name from here.
    ''' </summary>
    Public mstrNewFileName As String = StrNull
    Public mstrWarehouse As String = StrNull
    ''' <summary>
    ''' Record type letter of the line being parsed, shared by the readers in InternalLoadFromFile
    ''' and ExtractOrderFromRCVFile.
    ''' </summary>
    Public mstrRcdType As String = StrNull
    Public mintRcdTypeLength As Integer = 1
    ''' <summary>
    ''' The header fields below appear in the H record in this order and width: record type 1,
    ''' salesman 6, zeroes 2, customer 6, ship-to 2, message 23, create date 6, route 6, PO number
    ''' 22 and source 1. A full header is therefore 75 characters before CR LF; for example, the
    ''' message starts at offset 17 and the route at offset 46.
    ''' </summary>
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
    ''' <summary>
    ''' Source character written as the last header character; the header parser does not read it
    ''' back, so it keeps this value.
    ''' </summary>
    Public mstrSource As String = "D"
    Public mintSourceLength As Integer = 1

    Private mobjLines As ClsDEPOrderLines
    ''' <summary>
    ''' Lines of the order. The getter creates an empty collection on first use, so assigning
    ''' Nothing makes the next read start a new list; the loops over it run from 1 to Count.
    ''' </summary>
    Public Property ObjLines As ClsDEPOrderLines
        Get
            If mobjLines Is Nothing Then mobjLines = New ClsDEPOrderLines
            Return mobjLines
        End Get
        Set(value As ClsDEPOrderLines)
            mobjLines = value
        End Set
    End Property


    ''' <summary>
    ''' Loads an order from the local save folder and otherwise works like LoadOrder. The name must
    ''' be at least 14 characters, because the status, customer, order number and type are cut from
    ''' fixed positions in it; a shorter name throws, and the method returns False with mstrError
    ''' set.
    ''' </summary>
    Public Function LoadSavedOrder(pstrFilename As String) As Boolean
        Try

            mstrMessage = ""
            ' Remembered so that a later save under a different name removes this file; it is set
            ' before the existence check, so it is kept even when loading fails.
            mstrOldFileName = pstrFilename
            Dim strPath As String = ObjSettings.StrLocalSavePath
            Dim strPathFile As String = strPath & gstrPathSep & pstrFilename

            ' A missing folder is created first, so a missing order then produces the not-found
            ' message rather than a directory error.
            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If

            If Not File.Exists(strPathFile) Then Throw New Exception("Order doesn't exist, can't load it.")

            ' These positions match the name CreateNewOrderFilename builds:
            ' "H001234000042O00500012.ORD" gives status H, customer 001234, order 000042 and type
            ' O. The header record later overwrites the customer, and a route starting with CR
            ' switches the type to C.
            Me.mstrExportStatus = pstrFilename.Substring(0, 1)
            Me.mstrCustNumber = pstrFilename.Substring(1, 6)
            Me.mstrOrderNumber = pstrFilename.Substring(7, 6)
            Me.mstrOrderType = pstrFilename.Substring(13, 1)

            ' Only failures outside the individual field parsers reach this check; a field that
            ' cannot be read is replaced with a default instead.
            If Not InternalLoadFromFile(strPathFile) Then Throw New Exception("Order failed to load. " & Me.mstrError)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Loads an order from the export folder, which is also where both SaveOrder overloads write,
    ''' so a load followed by a save under the same name rewrites the file in place.
    ''' </summary>
    Public Function LoadOrder(pstrFilename As String) As Boolean
        Try

            mstrMessage = ""
            mstrOldFileName = pstrFilename
            Dim strPath As String = ObjSettings.StrLocalExportPath
            Dim strPathFile As String = strPath & gstrPathSep & pstrFilename

            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If

            If Not File.Exists(strPathFile) Then Throw New Exception("Order doesn't exist, can't load it.")

            ' Same fixed positions as LoadSavedOrder; both must stay in step with the layout in
            ' CreateNewOrderFilename.
            Me.mstrExportStatus = pstrFilename.Substring(0, 1)
            Me.mstrCustNumber = pstrFilename.Substring(1, 6)
            Me.mstrOrderNumber = pstrFilename.Substring(7, 6)
            Me.mstrOrderType = pstrFilename.Substring(13, 1)

            If Not InternalLoadFromFile(strPathFile) Then Throw New Exception("Order failed to load. " & Me.mstrError)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


    Private Function InternalLoadFromFile(pstrPathFile As String) As Boolean
        Try
            Dim strLine As String = ""
            Dim objFileReader As StreamReader 'Used to read data from the order file
            Dim intPosition As Integer = 0
            Dim strField As String = ""

            objFileReader = File.OpenText(pstrPathFile)

            While objFileReader.Peek <> -1
                intPosition = 0
                strLine = objFileReader.ReadLine
                ' A line too short to hold a record type, such as an empty line, throws here and
                ' stops reading at that point; records already parsed are kept and the method
                ' still returns True.
                Try
                    strField = strLine.Substring(intPosition, Me.mintRcdTypeLength)
                    mstrRcdType = strField.PadLeft(Me.mintRcdTypeLength)
                    If Me.mstrRcdType = "H" Then
                        InternalLoadHeader(strLine)
                    ElseIf Me.mstrRcdType = "I" Then
                        InternalLoadItemLine(strLine)
                    ElseIf Me.mstrRcdType = "W" Then
                        InternalLoadWarehouse(strLine)
                    End If
                Catch ex As Exception
                    Exit While
                End Try
            End While
            objFileReader.Close()
            objFileReader.Dispose()
            objFileReader = Nothing

            Return True
        Catch ex As Exception
            mstrError = "InternalLoadFromFile-" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores everything after the W as the default warehouse in the shared settings, so the loaded
    ''' value replaces the setting for every later W record written. A line "W12" sets "12", and a
    ''' bare "W" sets an empty value.
    ''' </summary>
    Private Function InternalLoadWarehouse(ByVal pstrLine As String) As Boolean
        Try
            Try
                ObjSettings.StrDefaultWarehouse = pstrLine.Substring(1, pstrLine.Length - 1)
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            Return True
        Catch ex As Exception
            mstrError += "InternalLoadWarehouse-" & ex.Message
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Cuts the header at fixed offsets given by the m...Length fields, each field in its own Try.
    ''' The offset advances before each cut, so a line that ends early makes its last field and
    ''' every later one throw, and each of those falls back to a blank or zero value instead of
    ''' failing the whole record.
    ''' </summary>
    Private Function InternalLoadHeader(ByVal pstrLine As String) As Boolean
        Try
            Dim intNextIndex As Integer = 0
            Dim strField As String = ""
            Try
                intNextIndex += mintRcdTypeLength
                strField = pstrLine.Substring(intNextIndex, Me.mintSlsmnNoLength)
                strField = strField.PadLeft(mintSlsmnNoLength)
                ' Numeric fields are right-aligned and zero-filled. A blank salesman field
                ' therefore reads as "000000", which is not StrNull, so a later save keeps it
                ' instead of taking the salesman from settings.
                strField = strField.Replace(" ", "0")
                Me.mstrSlsmnNo = strField
            Catch ex As Exception
                Me.mstrSlsmnNo = "      "
            End Try

            Try
                intNextIndex += mintSlsmnNoLength
                strField = pstrLine.Substring(intNextIndex, Me.mintZeroesLength)
                strField = strField.PadLeft(mintZeroesLength)
                strField = strField.Replace(" ", "0")
                Me.mstrZeroes = strField
            Catch ex As Exception
                Me.mstrZeroes = "00"
            End Try

            Try
                intNextIndex += mintZeroesLength
                ' The customer from the header replaces the one taken from the file name.
                strField = pstrLine.Substring(intNextIndex, Me.mintCustNumberLength)
                strField = strField.PadLeft(Me.mintCustNumberLength)
                strField = strField.Replace(" ", "0")
                Me.mstrCustNumber = strField
            Catch ex As Exception
                Me.mstrCustNumber = "000000"
            End Try

            Try
                intNextIndex += mintCustNumberLength
                ' Ship-to is kept exactly as read, spaces included.
                strField = pstrLine.Substring(intNextIndex, Me.mintShipToLength)
                Me.mstrShipTo = strField
            Catch ex As Exception
                Me.mstrShipTo = " "
            End Try

            Try
                intNextIndex += mintShipToLength
                ' The message keeps its trailing spaces; a pre-book message already starting with
                ' "SHIP " keeps that prefix unchanged when it is saved again.
                strField = pstrLine.Substring(intNextIndex, Me.mintMessageLength)
                strField = strField.PadRight(mintMessageLength)
                Me.mstrMessage = strField
            Catch ex As Exception
                Me.mstrMessage = "                      "
            End Try

            Try
                intNextIndex += mintMessageLength
                strField = pstrLine.Substring(intNextIndex, Me.mintCreateDateLength)
                strField = strField.PadRight(mintCreateDateLength)
                Me.mstrCreateDate = strField
            Catch ex As Exception
                Me.mstrCreateDate = "      "
            End Try

            Try
                intNextIndex += mintCreateDateLength
                strField = pstrLine.Substring(intNextIndex, Me.mintRouteLength)
                strField = strField.PadRight(mintRouteLength)
                Me.mstrRoute = strField
                ' The route is padded to six characters first, so this two-character test cannot
                ' fail on a short field; "CR0123" marks the order as a credit. Any other route
                ' leaves the type from the file name, except a route that cannot be read, which
                ' forces O.
                If Me.mstrRoute.Substring(0, 2) = "CR" Then
                    'it is a credit order
                    Me.mstrOrderType = "C"
                End If
            Catch ex As Exception
                Me.mstrRoute = "      "
                Me.mstrOrderType = "O"
            End Try

            Try
                intNextIndex += mintRouteLength
                strField = pstrLine.Substring(intNextIndex, Me.mintPONumberLength)
                strField = strField.PadRight(mintPONumberLength)
                Me.mstrPONumber = strField
            Catch ex As Exception
                Me.mstrPONumber = "                     "
            End Try


            Return True
        Catch ex As Exception
            mstrError += "InternalLoadHeader-" & ex.Message
            Return False
        End Try
    End Function

    Private Function InternalLoadItemLine(ByVal pstrLine As String) As Boolean
        Try
            Dim objLine As New ClsDEPOrderLine

            Dim intNextIndex As Integer = 0
            Dim strField As String = ""

            Try
                intNextIndex += objLine.mintRcdTypeLength
                ' Thirteen characters (item number plus filler) are normalised by ValidateItem,
                ' and the first six are kept as the item number: "123456       " gives "123456",
                ' and a zero or non-numeric value gives "000000".
                strField = pstrLine.Substring(intNextIndex, 13)
                objLine.mstrItemNo = ValidateItem(strField, 13)
                objLine.mstrItemNo = objLine.mstrItemNo.Substring(0, 6)
            Catch ex As Exception
                objLine.mstrItemNo = "000000"
            End Try

            Try
                ' The offset moves by the line's item-number width rather than by the 13
                ' characters just read, so the filler is read from the text after the item number.
                intNextIndex += objLine.mintItemNoLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintFillerLength)
                strField = strField.PadRight(objLine.mintFillerLength)
                objLine.mstrFiller = strField
            Catch ex As Exception
                objLine.mstrFiller = "       "
            End Try

            Try
                intNextIndex += objLine.mintFillerLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintQtyLength)
                ' ValidateQty turns out-of-range quantities into zeros and pads valid ones to the
                ' line's quantity width.
                objLine.mstrQty = ValidateQty(strField, objLine.mintQtyLength, objLine.mstrItemNo)
            Catch ex As Exception
                objLine.mstrQty = "001"
            End Try

            Try
                intNextIndex += objLine.mintQtyLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintSignLength)
                ' ValidateSign decides by order-type text, so the stored sign does not carry the
                ' file's character; on output the sign is derived again from mstrOrderType.
                objLine.mstrSign = ValidateSign(strField, objLine.mintSignLength, objLine.mstrItemNo)
            Catch ex As Exception
                objLine.mstrSign = "+"
            End Try

            Try
                intNextIndex += objLine.mintSignLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintUnitLength)
                objLine.mstrUnit = ValidateUnit(strField, objLine.mintUnitLength, objLine.mstrItemNo)
            Catch ex As Exception
                objLine.mstrUnit = " "
            End Try

            Try
                intNextIndex += objLine.mintUnitLength
                ' The zeroes here, and the blank further down, are read only to test that the line
                ' reaches that far; their values are regenerated, and a line that stops early gets
                ' the same fallback.
                strField = pstrLine.Substring(intNextIndex, objLine.mintZeroesLength)
                objLine.mstrZeroes = ValidateZeroes(objLine.mintZeroesLength)
            Catch ex As Exception
                objLine.mstrZeroes = "00"
            End Try

            Try
                intNextIndex += objLine.mintZeroesLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintPriceLength)
                ' Price goes through ValidatePrice; if that returns error text, it is stored as
                ' is, because only the output code tests for the error prefix.
                objLine.mstrPrice = ValidatePrice(strField, objLine.mintPriceLength, objLine.mstrItemNo)
            Catch ex As Exception
                objLine.mstrPrice = "00000"
            End Try

            Try
                intNextIndex += objLine.mintPriceLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintBlankLength)
                objLine.mstrBlank = ValidateBlanks(objLine.mintBlankLength)
            Catch ex As Exception
                objLine.mstrBlank = " "
            End Try

            Try
                intNextIndex += objLine.mintBlankLength
                strField = pstrLine.Substring(intNextIndex, objLine.mintCReasonLength)
                ' ValidateCreditReason2 takes the order type, so this relies on the header having
                ' been parsed before its items.
                objLine.mstrCReason = ValidateCreditReason2(strField, objLine.mintCReasonLength, objLine.mstrItemNo, Me.mstrOrderType)
            Catch ex As Exception
                objLine.mstrCReason = " "
            End Try

            ' Lines are appended in file order, and the caller decides where one order's lines
            ' end.
            Me.ObjLines.Add(objLine)
            objLine = Nothing

            Return True
        Catch ex As Exception
            mstrError += "InternalLoadItem-" & ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Splits a received file holding several orders into separate order files. intHDRCount counts
    ''' headers parsed and intHDRCountUpper counts orders written, and they differ only while a
    ''' header's order is still waiting to be saved. Each new H record, and the end of the file,
    ''' first saves that waiting order under the next number, then clears lines and type before the
    ''' new header is parsed. For records H I I H I, the first header saves nothing, the second
    ''' saves the two-line order, and the end saves the one-line order.
    ''' </summary>
    Public Function ExtractOrderFromRCVFile(pstrPathFile As String) As Boolean
        Try
            Dim strLine As String = ""
            Dim objFileReader As StreamReader 'Used to read data from the received file
            Dim intPosition As Integer = 0
            Dim strField As String = ""
            Dim intHDRCount As Short = 0
            Dim intHDRCountUpper As Short = 0
            Dim strNewFilename As String = ""

            objFileReader = File.OpenText(pstrPathFile)

            'Get last order number from ini and set starting number then increment from there
            Dim intNextOrderNumber As Integer = ObjSettings.IntLastOrderNumber + 1
            'set current number as first number used
            Me.mstrOrderNumber = intNextOrderNumber

            While objFileReader.Peek <> -1
                intPosition = 0
                strLine = objFileReader.ReadLine

                Try
                    strField = strLine.Substring(intPosition, Me.mintRcdTypeLength)
                    mstrRcdType = strField.PadLeft(Me.mintRcdTypeLength)
                    If Me.mstrRcdType = "H" Then
                        If intHDRCount <> intHDRCountUpper Then
                            ' Numbers come from settings: with IntLastOrderNumber 41, the first
                            ' order is "042", which CreateNewOrderFilename widens to "000042". The
                            ' counts are preset to "00000", so building the name does not count
                            ' the lines.
                            Me.mstrOrderNumber = intNextOrderNumber.ToString.PadLeft(3, "0")
                            Me.mstrOrderItemCnt = "00000"
                            Me.mstrOrderPieceCnt = "00000"
                            'save this order here
                            strNewFilename = Me.CreateNewOrderFilename()
                            ' The order being saved still has its own header in the fields,
                            ' because the next header is parsed only after this save.
                            If Not Me.SaveOrder(strNewFilename, Me.ObjLines) Then Throw New Exception(Me.mstrError)
                            'clear existing object; the type goes back to "O", as the header sets it
                            'only for a route that starts with "CR"
                            Me.ObjLines = Nothing
                            Me.ObjLines = New ClsDEPOrderLines
                            Me.mstrOrderType = "O"
                            intHDRCountUpper += 1
                            'increment order number
                            intNextOrderNumber += 1
                            ' Settings are saved after every order, so the counter persists even
                            ' if a later order in the file fails. The value stored is the already
                            ' incremented number, and the next call starts one above it.
                            ObjSettings.IntLastOrderNumber = intNextOrderNumber
                            ObjSettings.SaveSettings()
                        End If
                        InternalLoadHeader(strLine)
                        intHDRCount += 1
                    ElseIf Me.mstrRcdType = "I" Then
                        ' Item lines attach to the most recent header's order, and items before
                        ' any header belong to the first order.
                        InternalLoadItemLine(strLine)
                    ElseIf Me.mstrRcdType = "W" Then
                        InternalLoadWarehouse(strLine)
                    End If
                Catch ex As Exception
                    ' A line too short for a record type ends the scan; the order still waiting is
                    ' then saved by the block below.
                    Exit While
                End Try
            End While

            ' Saves the last order, which no following header triggered; an empty file, or one
            ' without headers, writes nothing.
            If intHDRCount <> intHDRCountUpper Then
                Me.mstrOrderNumber = intNextOrderNumber.ToString.PadLeft(3, "0")
                Me.mstrOrderItemCnt = "00000"
                Me.mstrOrderPieceCnt = "00000"
                'save this order here
                strNewFilename = Me.CreateNewOrderFilename()
                If Not Me.SaveOrder(strNewFilename, Me.ObjLines) Then Throw New Exception(Me.mstrError)
                'clear existing object
                Me.ObjLines = Nothing
                Me.ObjLines = New ClsDEPOrderLines
                intHDRCountUpper += 1
                'increment order number
                intNextOrderNumber += 1
                ObjSettings.IntLastOrderNumber = intNextOrderNumber
                ObjSettings.SaveSettings()
            End If


            objFileReader.Close()
            objFileReader.Dispose()
            objFileReader = Nothing

            Return True
        Catch ex As Exception
            Me.mstrError = "ExtractOrderFromRCVFile-" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves an order built from selection items into the export folder, under a name made from the
    ''' current fields. For example, item quantities "2", "10" and "x" give a piece count of 12,
    ''' since Val reads non-numeric text as 0. When the counts change the name, the file loaded
    ''' earlier under the old name is deleted.
    ''' </summary>
    Public Function SaveOrder(ByRef pobjItems As ClsDEPSelItems) As Boolean
        Try
            ' The items are this order's lines, so the name's counts are taken from them.
            If Me.mstrOrderItemCnt = StrNull Then Me.mstrOrderItemCnt = pobjItems.IntCount
            If Me.mstrOrderPieceCnt = StrNull Then
                Dim intTempQty As Integer = 0
                ' Selection items are indexed from 0, unlike ClsDEPOrderLines, which is read from
                ' 1.
                For intCntr As Integer = 0 To pobjItems.IntCount - 1
                    intTempQty += Val(pobjItems.Item(intCntr).StrQty)
                Next
                Me.mstrOrderPieceCnt = intTempQty
            End If
            Me.mstrNewFileName = Me.CreateNewOrderFilename()

            Dim strPath As String = ObjSettings.StrLocalExportPath
            Dim strPathFile As String = strPath & gstrPathSep & Me.mstrNewFileName
            Dim strOutput As String = ""

            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If
            ' An existing file of the same name is removed and written again in full.
            If File.Exists(strPathFile) Then
                File.Delete(strPathFile)
            End If


            strOutput = Me.CreateWarehouseRecord()
            strOutput = strOutput & Me.CreateHeaderRecord()
            strOutput = strOutput & Me.CreateDetailRecord(pobjItems)
            If strOutput.Length = 0 Then
                Me.mstrMessage = "Order could not be created."
            Else
                File.WriteAllText(strPathFile, strOutput)
                Me.mstrMessage = "Order was saved but not sent."
            End If

            'check passed filename, if different than newfilename, delete passed one
            If Me.mstrOldFileName <> Me.mstrNewFileName Then
                If Me.mstrOldFileName <> StrNull Then
                    ' The old file is looked up in the export folder, even for an order loaded
                    ' from the save folder.
                    If File.Exists(strPath & gstrPathSep & Me.mstrOldFileName) Then
                        File.Delete(strPath & gstrPathSep & Me.mstrOldFileName)
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Me.mstrMessage = Me.mstrError
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the current header fields and the given lines under a name chosen by the caller
    ''' instead of a built one, so the counts in that name are whatever the caller used. When
    ''' mstrOldFileName equals this name, nothing is deleted; unlike the other overload, a failure
    ''' leaves mstrMessage unchanged.
    ''' </summary>
    Public Function SaveOrder(ByVal pstrFilename As String, ByRef pobjLines As ClsDEPOrderLines) As Boolean
        Try
            Me.mstrNewFileName = pstrFilename

            Dim strPath As String = ObjSettings.StrLocalExportPath
            Dim strPathFile As String = strPath & gstrPathSep & Me.mstrNewFileName
            Dim strOutput As String = ""

            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If
            If File.Exists(strPathFile) Then
                File.Delete(strPathFile)
            End If

            strOutput = Me.CreateWarehouseRecord()
            strOutput = strOutput & Me.CreateHeaderRecord()
            strOutput = strOutput & Me.CreateDetailRecord(pobjLines)
            If strOutput.Length = 0 Then
                Me.mstrMessage = "Order could not be created."
            Else
                File.WriteAllText(strPathFile, strOutput)
                Me.mstrMessage = "Order was saved but not sent."
            End If

            'check passed filename, if different than newfilename, delete passed one
            If Me.mstrOldFileName <> Me.mstrNewFileName Then
                If Me.mstrOldFileName <> StrNull Then
                    If File.Exists(strPath & gstrPathSep & Me.mstrOldFileName) Then
                        File.Delete(strPath & gstrPathSep & Me.mstrOldFileName)
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the file name from status (1), customer (6), order number (6), type (1), item count
    ''' (3) and piece count (5), followed by ".ORD". Status H, customer "1234", order "42", type
    ''' "O", five lines and twelve pieces give "H001234000042O00500012.ORD". Shorter values are
    ''' left-padded and every space becomes a zero, while longer values are not cut. If a step
    ''' throws, the name built so far is returned and mstrError is set.
    ''' </summary>
    Private Function CreateNewOrderFilename() As String
        Dim strReturn As String = ""

        Try
            strReturn = strReturn + Me.mstrExportStatus
            Dim strField As String
            ' An unset customer is filled from settings and stays set on the object, so the header
            ' record uses the same value.
            If mstrCustNumber = StrNull Then
                mstrCustNumber = ObjSettings.StrCustNo
            End If
            strField = Me.mstrCustNumber
            If strField.Trim.Length = 6 Then
                strReturn = strReturn + strField
            Else
                strField = strField.PadLeft(6)
                strField = strField.Replace(" ", "0")
                strReturn = strReturn + strField
            End If
            strField = Me.mstrOrderNumber
            If strField.Trim.Length = 6 Then
                strReturn = strReturn + strField
            Else
                strField = strField.PadLeft(6)
                strField = strField.Replace(" ", "0")
                strReturn = strReturn + strField
            End If
            ' A long type name keeps only its first letter, so "Credit" gives "C"; an empty type
            ' throws here, and the partial name is returned.
            strField = Me.mstrOrderType
            If strField.Trim.Length = 1 Then
                strReturn = strReturn + strField
            Else
                strField = strField.Substring(0, 1)
                strReturn = strReturn + strField
            End If
            ' Counts are computed only when unset, and the results stay in the fields, so later
            ' names reuse them. The list is read through mobjLines directly, not through ObjLines.
            If Me.mstrOrderItemCnt = StrNull Then
                Me.mstrOrderItemCnt = mobjLines.Count
            End If
            strField = mstrOrderItemCnt
            If strField.Trim.Length = 3 Then
                strReturn = strReturn + strField
            Else
                strField = strField.PadLeft(3)
                strField = strField.Replace(" ", "0")
                strReturn = strReturn + strField
            End If
            If Me.mstrOrderPieceCnt = StrNull Then
                Dim intTempQty As Integer = 0
                Dim i As Integer
                For i = 1 To mobjLines.Count
                    ' Each line's quantity is read with Val, so "003" counts 3 and non-numeric
                    ' text counts 0.
                    If mobjLines.Item(i).mstrQty IsNot DBNull.Value Then
                        intTempQty += Val(mobjLines.Item(i).mstrQty)
                    End If
                Next
                Me.mstrOrderPieceCnt = intTempQty
            End If
            strField = mstrOrderPieceCnt
            If strField.Trim.Length = 5 Then
                strReturn = strReturn + strField
            Else
                strField = strField.PadLeft(5)
                strField = strField.Replace(" ", "0")
                strReturn = strReturn + strField
            End If
            strReturn = strReturn + ".ORD"

            Return strReturn
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return strReturn
        End Try
    End Function

    ''' <summary>
    ''' The warehouse comes from settings, which a loaded W record may have replaced; the record is
    ''' "W", that value and CR LF.
    ''' </summary>
    Private Function CreateWarehouseRecord() As String
        Try

            Return "W" & ObjSettings.StrDefaultWarehouse & vbCrLf
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Assembles the 75-character H record plus CR LF, padding or cutting each field to its width,
    ''' and fills unset fields in place on the object, so defaults chosen here remain after the
    ''' save. Each field has its own Try and falls back to filler text if it fails.
    ''' </summary>
    Private Function CreateHeaderRecord() As String
        Try
            Dim strReturn As String = ""
            Dim strRecType As String = "H"

            'Slsmn no
            Try
                ' Outside salesman mode, the salesman is cleared on the object and written as six
                ' spaces; in salesman mode, an unset value is taken from settings and padded on
                ' the right.
                If ObjSettings.BlnSalesmanMode Then
                    If Me.mstrSlsmnNo = StrNull Then
                        Me.mstrSlsmnNo = ObjSettings.StrSlsmnNo
                    End If
                Else
                    Me.mstrSlsmnNo = ""
                End If
                strReturn = Me.mstrSlsmnNo
                strReturn = strReturn.PadRight(Me.mintSlsmnNoLength)
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "      "
            End Try

            'zeros
            Try
                If Me.mstrZeroes = StrNull Then
                    Me.mstrZeroes = "00"
                End If
                strReturn = Me.mstrZeroes
                strReturn = strReturn.PadLeft(Me.mintZeroesLength)
                strReturn = strReturn.Replace(" ", "0")
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "00"
            End Try

            'Customer number
            Try
                ' Customer digits are right-aligned with zeros, so "1234" gives "001234".
                If Me.mstrCustNumber = StrNull Then
                    Me.mstrCustNumber = ObjSettings.StrCustNo
                End If
                strReturn = Me.mstrCustNumber
                strReturn = strReturn.PadLeft(Me.mintCustNumberLength)
                strReturn = strReturn.Replace(" ", "0")
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "000000"
            End Try

            'ship to
            Try
                If Me.mstrShipTo = StrNull Then
                    Me.mstrShipTo = "  "
                End If
                strReturn = Me.mstrShipTo
                strReturn = strReturn.PadRight(Me.mintShipToLength)
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "  "
            End Try

            'message
            Try
                If Me.mstrMessage = StrNull Then
                    Me.mstrMessage = "  "
                End If
                ' Only pre-book orders change the message; the other listed types leave it as it
                ' is.
                Select Case Me.mstrOrderType
                    Case "Order", "O"

                    Case "Credit", "C"

                    Case "Labels", "L", "Auto Labels", "A", "Retail Inventory", "R"

                    Case "Pre-book", "P"
                        ' The prefix uses the route as it stands here; the route section below
                        ' replaces it with "PREBOK" only afterwards. "SHIP " plus a six-character
                        ' route takes 11 of the 23 message characters, leaving 12 for the original
                        ' text. A message reloaded with the prefix already on it is kept as it is.
                        If Me.mstrMessage.IndexOf("SHIP ") = 0 Then
                            'already prefixed
                        Else
                            Me.mstrMessage = "SHIP " & Me.mstrRoute.PadRight(6) & Me.mstrMessage
                        End If
                End Select
                ' Text is cut to 23 characters and then padded, so the field is always exactly 23
                ' wide.
                If Me.mstrMessage.Length > mintMessageLength Then
                    strReturn = mstrMessage.Substring(0, mintMessageLength)
                Else
                    strReturn = Me.mstrMessage
                End If
                strReturn = strReturn.PadRight(Me.mintMessageLength)
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "                      "
            End Try

            'Create Date
            Try
                If Me.mstrCreateDate = StrNull Then
                    Me.mstrCreateDate = "  "
                End If
                strReturn = Me.mstrCreateDate
                strReturn = strReturn.PadRight(Me.mintCreateDateLength)
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "  "
            End Try

            'route
            Try
                If Me.mstrRoute = StrNull Then
                    Me.mstrRoute = ""
                End If
                ' Credit routes gain a "CR" prefix unless they already have one, so "R12" becomes
                ' "CRR12", and reloading keeps it unchanged. Label, auto-label, retail-inventory
                ' and pre-book orders get a fixed route, and ordinary orders keep their own; the
                ' chosen route is stored back on the object.
                Select Case Me.mstrOrderType
                    Case "Order", "O"

                    Case "Credit", "C"
                        If Me.mstrRoute.Length < 2 Then
                            Me.mstrRoute = "CR" & Me.mstrRoute
                        ElseIf Me.mstrRoute.Substring(0, 2) <> "CR" Then
                            Me.mstrRoute = "CR" & Me.mstrRoute
                        End If
                    Case "Labels", "L"
                        mstrRoute = "LABEL"
                    Case "Auto Labels", "A"
                        mstrRoute = "ALABEL"
                    Case "Retail Inventory", "R"
                        mstrRoute = "RTLINV"
                    Case "Pre-book", "P"
                        mstrRoute = "PREBOK"
                End Select
                ' A credit prefix can push the route past six characters: "ROUTE1" becomes
                ' "CRROUTE1" and is written as "CRROUT".
                If Me.mstrRoute.Length > mintRouteLength Then
                    strReturn = Me.mstrRoute.Substring(0, mintRouteLength)
                Else
                    strReturn = Me.mstrRoute
                End If
                strReturn = strReturn.PadRight(Me.mintRouteLength)
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "      "
            End Try

            'PO Number
            Try
                If Me.mstrPONumber = StrNull Then
                    Me.mstrPONumber = "  "
                End If
                ' The PO number is cut or padded to exactly 22 characters.
                If Me.mstrPONumber.Length > mintPONumberLength Then
                    strReturn = mstrPONumber.Substring(0, mintPONumberLength)
                Else
                    strReturn = Me.mstrPONumber
                End If
                strReturn = strReturn.PadRight(Me.mintPONumberLength)
                strRecType = strRecType & strReturn
            Catch e As Exception
                strRecType = strRecType & "                      "
            End Try

            'Source
            strRecType = strRecType & Me.mstrSource

            'end of record marker, just in case we remove the record length limits
            strRecType = strRecType & vbCrLf

            Return strRecType
        Catch e As Exception
            Me.mstrError = e.Message
            Return ""
        End Try

    End Function

    Private Function CreateDetailRecord(ByVal pobjItems As ClsDEPSelItems) As String
        Try
            Dim strField As String = ""
            Dim strReturn As String = ""
            Dim intLen As Integer = 0

            Dim intCntr As Integer
            For intCntr = 0 To pobjItems.IntCount - 1
                strReturn = strReturn & "I"
                'item number
                intLen = 13
                ' The item is always validated to 13 characters here: six digits followed by seven
                ' filler spaces.
                strField = ValidateItem(pobjItems.Item(intCntr).StrItemNum, intLen)
                If strField.Substring(0, 3) = "ERR" Then
                    strReturn = strReturn & "000000"
                    strReturn = strReturn & "       "  '7 spaces
                Else
                    strReturn = strReturn & strField
                End If

                'Quantity
                strField = ValidateQty(pobjItems.Item(intCntr).StrQty, pobjItems.Item(intCntr).IntQtyLen, pobjItems.Item(intCntr).StrItemNum)
                If strField.Substring(0, 3) = "ERR" Then
                    strReturn = strReturn & "000"
                Else
                    strReturn = strReturn & strField
                End If

                'sign
                strField = ValidateSign(Me.mstrOrderType, 1, pobjItems.Item(intCntr).StrItemNum)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & "+"
                Else
                    strReturn = strReturn & strField
                End If

                'unit
                strField = ValidateUnit(pobjItems.Item(intCntr).StrUnit, pobjItems.Item(intCntr).IntUnitLen, pobjItems.Item(intCntr).StrItemNum)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & " "
                Else
                    strReturn = strReturn & strField
                End If

                'zeroes
                strField = ValidateZeroes(2)
                If strField.Substring(0, 2) = "ER" Then
                    strReturn = strReturn & "00"
                Else
                    strReturn = strReturn & strField
                End If

                'price
                strField = ValidatePrice(pobjItems.Item(intCntr).StrPrice, pobjItems.Item(intCntr).IntPriceLen, pobjItems.Item(intCntr).StrItemNum)
                If strField.Substring(0, 3) = "ERR" Then
                    strReturn = strReturn & "00000"
                Else
                    strReturn = strReturn & strField
                End If

                'blank
                strField = ValidateBlanks(1)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & " "
                Else
                    strReturn = strReturn & strField
                End If

                'credit reason
                strField = ValidateCreditReason(pobjItems.Item(intCntr).StrCR, pobjItems.Item(intCntr).IntCRLen, pobjItems.Item(intCntr).StrItemNum)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & " "
                Else
                    strReturn = strReturn & strField
                End If

                strReturn = strReturn & vbCrLf
            Next

            Return strReturn
        Catch e As Exception
            Me.mstrError = e.Message
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Uses the same layout as the items overload, but reads ClsDEPOrderLine fields from 1 to Count
    ''' and takes each width from the line itself.
    ''' </summary>
    Private Function CreateDetailRecord(ByVal pobjLines As ClsDEPOrderLines) As String
        Try
            Dim strField As String = ""
            Dim strReturn As String = ""
            Dim intLen As Integer = 0

            Dim lngCntr As Long
            For lngCntr = 1 To pobjLines.Count
                strReturn = strReturn & "I"
                'item number
                If pobjLines.Item(lngCntr).mstrFiller.Trim.Length = 0 Then
                    strField = ValidateItem(pobjLines.Item(lngCntr).mstrItemNo, pobjLines.Item(lngCntr).mintItemNoLength)
                Else
                    strField = ValidateItem(pobjLines.Item(lngCntr).mstrItemNo & pobjLines.Item(lngCntr).mstrFiller,
                                             pobjLines.Item(lngCntr).mintItemNoLength + pobjLines.Item(lngCntr).mintFillerLength)
                End If
                If strField.Substring(0, 3) = "ERR" Then
                    strReturn = strReturn & "000000"
                    strReturn = strReturn & "       "  '7 spaces
                Else
                    strReturn = strReturn & strField
                End If

                'Quantity
                strField = ValidateQty(pobjLines.Item(lngCntr).mstrQty, pobjLines.Item(lngCntr).mintQtyLength, pobjLines.Item(lngCntr).mstrItemNo)
                If strField.Substring(0, 3) = "ERR" Then
                    strReturn = strReturn & "000"
                Else
                    strReturn = strReturn & strField
                End If

                'sign
                strField = ValidateSign(Me.mstrOrderType, pobjLines.Item(lngCntr).mintSignLength, pobjLines.Item(lngCntr).mstrItemNo)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & "+"
                Else
                    strReturn = strReturn & strField
                End If

                'unit
                strField = ValidateUnit(pobjLines.Item(lngCntr).mstrUnit, pobjLines.Item(lngCntr).mintUnitLength, pobjLines.Item(lngCntr).mstrItemNo)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & " "
                Else
                    strReturn = strReturn & strField
                End If

                'zeroes
                strField = ValidateZeroes(pobjLines.Item(lngCntr).mintZeroesLength)
                If strField.Substring(0, 2) = "ER" Then
                    strReturn = strReturn & "00"
                Else
                    strReturn = strReturn & strField
                End If

                'price
                strField = ValidatePrice(pobjLines.Item(lngCntr).mstrPrice, pobjLines.Item(lngCntr).mintPriceLength, pobjLines.Item(lngCntr).mstrItemNo)
                If strField.Substring(0, 3) = "ERR" Then
                    strReturn = strReturn & "00000"
                Else
                    strReturn = strReturn & strField
                End If

                'blank
                strField = ValidateBlanks(pobjLines.Item(lngCntr).mintBlankLength)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & " "
                Else
                    strReturn = strReturn & strField
                End If

                'credit reason
                strField = ValidateCreditReason(pobjLines.Item(lngCntr).mstrCReason, pobjLines.Item(lngCntr).mintCReasonLength, pobjLines.Item(lngCntr).mstrItemNo)
                If strField.Substring(0, 1) = "E" Then
                    strReturn = strReturn & " "
                Else
                    strReturn = strReturn & strField
                End If

                strReturn = strReturn & vbCrLf
            Next

            Return strReturn
        Catch e As Exception
            Me.mstrError = e.Message
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Normalises an item number to a field of 13 characters, six or more digits followed by
    ''' spaces. A value equal to StrNull is replaced by "000000" and seven spaces, also in the
    ''' caller's variable since it is ByRef, and a value whose Val is below 1 gets the same default.
    ''' A valid value keeps its original text and is then sized: "42" becomes "000042" plus seven
    ''' spaces, and "1234567" is padded on the right to 13.
    ''' </summary>
    Private Function ValidateItem(ByRef pstrValue As String, ByVal pintLen As Integer) As String
        Try
            Dim TempReturnValue As String = ""
            Dim strItemDefault As String = "0".PadLeft(6, "0")
            Dim strFiller As String = " ".PadRight(7, " ")
            Dim strItemMax As String = "9".PadLeft(pintLen, "9")


            If pstrValue = StrNull Then
                pstrValue = strItemDefault & strFiller
            End If
            TempReturnValue = pstrValue
            ' Val reads only the leading number, so "123ABC" counts as 123 while its text is kept;
            ' a number with more than pintLen digits is cut to its first pintLen digits.
            Dim intValue As Int64 = Val(TempReturnValue)
            If intValue < 1 Then
                TempReturnValue = strItemDefault & strFiller 'set to default
            ElseIf intValue.ToString.Length > pintLen Then
                TempReturnValue = intValue.ToString.Substring(0, pintLen) 'trim off extra digits
            End If

            If TempReturnValue.Length < 6 Then
                TempReturnValue = TempReturnValue.PadLeft(6, "0")
                TempReturnValue += strFiller
            ElseIf TempReturnValue.Length = 6 Then
                TempReturnValue += strFiller
            ElseIf TempReturnValue.Length < 13 Then
                TempReturnValue = TempReturnValue.PadRight(13, " ")
            ElseIf TempReturnValue.Length <> 13 Then
                TempReturnValue = TempReturnValue.Substring(1, pintLen)
            End If


            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' Returns a zero-padded quantity: values from 1 to 999 are padded to pintLen, so "7" with
    ''' pintLen 3 gives "007", while "0" or "1500" become "000". An unset value is first replaced by
    ''' "001" in the caller's variable too. Val's result is rounded on conversion to Int32, so "2.6"
    ''' counts as 3.
    ''' </summary>
    Private Function ValidateQty(ByRef pstrValue As String, ByVal pintLen As Integer, pstrItem As String) As String
        Try
            Dim TempReturnValue As String = ""
            If pstrValue = StrNull Then
                pstrValue = "001"
            End If

            TempReturnValue = pstrValue

            Dim intTemp As Int32 = Val(TempReturnValue)
            If intTemp < 1 Then
                TempReturnValue = "000"
            ElseIf intTemp > 999 Then
                TempReturnValue = "000"
            Else
                TempReturnValue = intTemp.ToString()
                TempReturnValue = TempReturnValue.PadLeft(pintLen, "0")
            End If

            If TempReturnValue.Length < 3 Then
                TempReturnValue = TempReturnValue.PadLeft(pintLen, "0")
            ElseIf TempReturnValue.Length = 3 Then
                TempReturnValue = TempReturnValue.Replace(" ", "0")
            ElseIf TempReturnValue.Length > 3 Then
                Me.mstrError = "Invalid Quantity for item " & pstrItem
                TempReturnValue = TempReturnValue.Substring(0, 3)
                TempReturnValue = TempReturnValue.Replace(" ", "0")
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' Accepts a single unit digit from 1 to 4 and returns it; anything else, including an unset
    ''' value, returns one space. "3" gives "3", "2X" gives "2" because Val reads the leading digit,
    ''' and "5" gives " ".
    ''' </summary>
    Private Function ValidateUnit(ByRef pstrValue As String, ByVal pintLen As Integer, pstrItem As String) As String
        Try
            Dim TempReturnValue As String = ""
            If pstrValue = StrNull Then
                pstrValue = " "
            End If

            TempReturnValue = pstrValue

            Dim intTemp As Int32 = Val(TempReturnValue)
            If intTemp < 1 Then
                TempReturnValue = " "
            ElseIf intTemp > 4 Then
                TempReturnValue = " "
            Else
                TempReturnValue = intTemp.ToString()
            End If

            If TempReturnValue.Length = 1 Then
                TempReturnValue = TempReturnValue
            Else
                TempReturnValue = " "
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' Only whole values from 1 to 99999 pass the range check; outside it the price becomes
    ''' "00000". Inside it the price is zero-padded on the left: "125" gives "00125".
    ''' </summary>
    Private Function ValidatePrice(ByRef pstrValue As String, ByVal pintLen As Integer, pstrItem As String) As String
        Try
            Dim TempReturnValue As String = ""
            If pstrValue = StrNull Then
                pstrValue = "00000"
            End If

            TempReturnValue = pstrValue

            ' Val's leading number is rounded into Int32. Text too large for Int32 throws, which
            ' returns the "ERROR: " text and makes the detail record write "00000".
            Dim intTemp As Int32 = Val(TempReturnValue)
            If intTemp < 1 Then
                TempReturnValue = "00000"
            ElseIf intTemp > 99999 Then
                TempReturnValue = "00000"
            Else
                TempReturnValue = intTemp.ToString()
                TempReturnValue = TempReturnValue.PadLeft(pintLen, "0")
            End If

            ' A result shorter than pintLen arises only when pintLen is above five and the value
            ' was out of range; such prices are reset to "00000" with a note in mstrError.
            If TempReturnValue.Length < pintLen Then
                Me.mstrError = "Invalid Price for item " & pstrItem & "(" & TempReturnValue & "). Price not changed. "
                TempReturnValue = "00000"
            ElseIf TempReturnValue.Length = pintLen Then
                TempReturnValue = TempReturnValue.Replace(" ", "0")
            Else
                ' A value with more digits than pintLen keeps only its first pintLen digits: with
                ' pintLen 4, "12345" becomes "1234".
                Me.mstrError = "Invalid Price for item " & pstrItem
                TempReturnValue = TempReturnValue.Substring(0, pintLen)
                TempReturnValue = TempReturnValue.Replace(" ", "0")
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' The value tested is order-type text: it returns "-" only for "Credit" or "C", and "+" for
    ''' everything else, including "-" itself.
    ''' </summary>
    Private Function ValidateSign(ByRef pstrValue As String, ByVal pintLen As Integer, pstrItem As String) As String
        Try
            Dim TempReturnValue As String = "+"

            If pstrValue = "Credit" Or pstrValue = "C" Then
                TempReturnValue = "-"
            Else
                TempReturnValue = "+"
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' Returns pintLen zeros, such as "00" for 2, without reading any input value.
    ''' </summary>
    Private Function ValidateZeroes(ByVal pintLen As Integer) As String
        Try
            Dim TempReturnValue As String = "0"

            If pintLen <> 1 Then
                TempReturnValue = TempReturnValue.PadLeft(pintLen, "0")
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' Returns pintLen spaces, such as one space for 1, without reading any input value.
    ''' </summary>
    Private Function ValidateBlanks(ByVal pintLen As Integer) As String
        Try
            Dim TempReturnValue As String = " "

            If pintLen <> 1 Then
                TempReturnValue = TempReturnValue.PadRight(pintLen, " ")
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' An unset reason becomes one space, also in the caller's variable. A one-character reason is
    ''' returned as is, and any other length is padded on the right to pintLen but never cut.
    ''' </summary>
    Private Function ValidateCreditReason(ByRef pstrValue As String, ByVal pintLen As Integer, pstrItem As String) As String
        Try
            Dim TempReturnValue As String = " "
            If pstrValue = StrNull Then
                pstrValue = " "
            End If

            TempReturnValue = pstrValue

            If TempReturnValue.Length <> 1 Then
                TempReturnValue = TempReturnValue.PadRight(pintLen, " ")
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' For credit orders this behaves like ValidateCreditReason; for every other type the reason is
    ''' padded to pintLen even when it is a single character.
    ''' </summary>
    Private Function ValidateCreditReason2(ByRef pstrValue As String, ByVal pintLen As Integer, pstrItem As String, pstrOrderType As String) As String
        Try
            Dim TempReturnValue As String = " "
            If pstrValue = StrNull Then
                pstrValue = " "
            End If

            TempReturnValue = pstrValue

            If pstrOrderType = "C" Then
                If TempReturnValue.Length <> 1 Then
                    TempReturnValue = TempReturnValue.PadRight(pintLen, " ")
                End If
            Else
                TempReturnValue = TempReturnValue.PadRight(pintLen, " ")
            End If

            Return TempReturnValue
        Catch e As Exception
            Me.mstrError = e.Message
            Return "ERROR: " & Me.mstrError
        End Try
    End Function

    ''' <summary>
    ''' Rewrites one order file through LoadOrder and SaveOrder, then appends its records, without
    ''' the W line, to an existing received file. If the order file does not exist, nothing happens
    ''' and the result is still True; a missing received file likewise returns True, after the order
    ''' has been rewritten.
    ''' </summary>
    Public Function SaveToRCVFile(pstrORDFilename As String, pstrRCVFilename As String) As Boolean
        Try
            Me.mstrMessage = ""
            Dim strPath As String = ObjSettings.StrLocalExportPath
            Dim strTempOrdOld As String = pstrORDFilename
            Dim strTempOrdNew As String = pstrRCVFilename
            Dim strTempOrdWrite As String = ""
            Dim objSR As StreamReader


            Dim strTempOrdOldFolder As String = ""
            strTempOrdOldFolder = strTempOrdOld.Replace(strPath, "")
            ' pstrORDFilename is a full path under the export folder. Removing that folder and
            ' then the first character leaves the bare name LoadOrder expects, so
            ' "C:\Exp\H001234000042O00500012.ORD" gives "H001234000042O00500012.ORD".
            strTempOrdOldFolder = strTempOrdOldFolder.Substring(1, strTempOrdOldFolder.Length - 1)

            Me.mstrMessage = ""
            Dim strLine As String = ""
            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If

            'check to make sure there is an order to save....
            If File.Exists(strTempOrdOld) Then
                If Not LoadOrder(strTempOrdOldFolder) Then
                    mstrError = "Can't load file."
                    Throw New Exception(mstrError)
                End If

                ' Saving under the name it was loaded from rewrites the file in place, and because
                ' the names match, nothing is deleted.
                If Not SaveOrder(strTempOrdOldFolder, Me.ObjLines) Then
                    mstrError = "Can't Save file."
                    Throw New Exception(mstrError)
                End If

                If File.Exists(strTempOrdNew) Then
                    ' The rewritten file is read back: lines starting with W are skipped, every
                    ' other line is copied with CR LF, and one extra blank line follows the order.
                    objSR = File.OpenText(strTempOrdOld)
                    strTempOrdWrite = ""

                    Try
                        While objSR.Peek <> -1
                            strLine = objSR.ReadLine
                            If Not strLine.Substring(0, 1) = "W" Then
                                strTempOrdWrite = strTempOrdWrite & strLine & vbCrLf
                            End If
                        End While
                        strTempOrdWrite = strTempOrdWrite & vbCrLf
                    Catch e As Exception
                        ' A read error stops copying, but what was read so far is still appended
                        ' below.
                        mstrError = e.Message
                    Finally
                        objSR.Close()
                        objSR.Dispose()
                        objSR = Nothing
                    End Try

                    File.AppendAllText(strTempOrdNew, strTempOrdWrite)
                End If
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the grid's data as a CSV order sheet named after the received-file INI name with
    ''' ".INI" replaced by ".OS1"; the replacement is case-sensitive, so a lower-case extension is
    ''' kept.
    ''' </summary>
    Public Function SaveOrderAsOS(ByVal pdg As DataGridView) As Boolean
        Try
            Me.mstrNewFileName = ObjSettings.StrRCVINIFilename.Replace(".INI", ".OS1")

            WriteToFileCSV(Me.mstrNewFileName, pdg)

            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Me.mstrMessage = Me.mstrError
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes into the order sheet folder under the name held in mstrNewFileName, so that field
    ''' must be set before the call, as SaveOrderAsOS does. The grid's DataSource must be a
    ''' DataTable; otherwise the conversion throws and False is returned.
    ''' </summary>
    Public Function WriteToFileCSV(ByVal pstrFile As String, ByVal dg As DataGridView) As Boolean
        Try
            Dim strPath As String = ObjSettings.StrOrderSheetPath
            Dim strPathFile As String = strPath & gstrPathSep & mstrNewFileName

            If Not Directory.Exists(strPath) Then
                Directory.CreateDirectory(strPath)
            End If
            If File.Exists(strPathFile) Then
                File.Delete(strPathFile)
            End If

            DataTable2CSV(dg.DataSource, strPathFile, ",")

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes a line of column names and then one line per row, joining values with sepChar in
    ''' column order, each value in its string form without quoting. The writer is created before
    ''' the Try, so failing to open the file throws to the caller. Errors while writing are recorded
    ''' in mstrError, and the file is closed with what was written so far.
    ''' </summary>
    Public Sub DataTable2CSV(ByVal [table] As DataTable, ByVal filename As String, ByVal sepChar As String)
        Dim writer As StreamWriter = New StreamWriter(filename)
        Try

            ' first write a line with the columns name
            Dim sep As String = ""
            Dim builder As New System.Text.StringBuilder
            For Each col As DataColumn In [table].Columns
                builder.Append(sep).Append(col.ColumnName)
                sep = sepChar
            Next
            writer.WriteLine(builder.ToString)

            ' then write all the rows
            For Each row As DataRow In [table].Rows
                sep = ""
                builder = New System.Text.StringBuilder

                For Each col As DataColumn In [table].Columns
                    ' A DBNull cell is appended as empty text.
                    builder.Append(sep).Append(row(col.ColumnName))
                    sep = sepChar
                Next
                writer.WriteLine(builder.ToString)
            Next
        Catch ex As Exception
            mstrError = ex.Message
        Finally
            writer.Close()
            writer.Dispose()

        End Try
    End Sub
End Class
