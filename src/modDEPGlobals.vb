' Holds the application's shared state and helper routines. The settings object is created on
' first use through ObjSettings, and the item lookup reads the selected order and warehouse from
' it. Each record layout is a comma-separated name list, usually with a parallel length list,
' split into arrays that a matching enum indexes by position. The helpers convert CALRODOR dates,
' expand and zero-suppress six-digit UPCs, append a check digit, and set the auto-save flag from
' battery level. Most failures are caught and their message kept in a module error string rather
' than thrown.
Imports System.IO
Imports System.Globalization

Module modDEPGlobals
    Public Const gintFormMarginX As Integer = 20
    Public Const gintFormMarginY As Integer = 90

    ''' <summary>
    ''' Public, so other code can assign it directly; ObjSettings only creates and loads a new
    ''' instance while this is still Nothing.
    ''' </summary>
    Public gobjSettings As ClsDEPSettings
    Private gobjEvents As ClsSELTAVOEvents
    ''' <summary>
    ''' Receives the failure text from ObjSettings, LoadScanTypesCBO and RecursiveDelete, and the
    ''' success text from RecursiveDelete.
    ''' </summary>
    Private gstrError As String = ""
    ''' <summary>
    ''' Receives the exception or lookup text from the converters, barcode helpers, item lookup and
    ''' battery check.
    ''' </summary>
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Public gstrInstallPath As String = System.AppDomain.CurrentDomain.BaseDirectory
    Public gstrSupportPath As String = "https://support.example/Start.pdf"
    Public gstrAppName As String = "CALRODOR Express"
    Public gstrDistributorName As String = "Distributor Name"
    Public gstrVersion As String = Application.ProductVersion
    ''' <summary>
    ''' Not the same value as gdteNull below: this one is public and set to 2000, while DteNull and
    ''' FormatCALRODORDateToDate use the 1900 value.
    ''' </summary>
    Public gdateNull As Date = #1/1/2000#
    Private gdateToExpire As Date = #9/30/2050#
    Private gstrNull As String = ":NULL:"
    ''' <summary>
    ''' Joins folder and file names: "\" on Windows, "/" where that is the separator.
    ''' </summary>
    Public gstrPathSep As String = IO.Path.DirectorySeparatorChar
    Private gdteNull As Date = #1/1/1900#
    ''' <summary>
    ''' Returned by DblNull; a negative amount marks a missing number.
    ''' </summary>
    Private gdblNull As Double = -0.01
    ''' <summary>
    ''' Cleared by LoadScanTypesCBO once the combo box has been filled.
    ''' </summary>
    Private gblnOrderTypesChanged As Boolean = True
    ''' <summary>
    ''' The order of these names must match EnumScanType, because LoadScanTypesCBO puts entry k at
    ''' combo index k. The list must hold at least inteCount names.
    ''' </summary>
    Private mstrScanTypes As String = "Opticon USB,Text File,CSV File,Symbol CS1504,SELTAVO Text File,Telxon,Opticon OPL9728,Motorola CS3070,BlueTooth Scanner"
    ''' <summary>
    ''' Each value is the position of the matching name in mstrScanTypes, and inteCount (9) is how
    ''' many names the combo box loads.
    ''' </summary>
    Private Enum EnumScanType
        inteOpticon2001 = 0
        inteTextFile = 1
        inteCSVFile = 2
        inteCS1504 = 3
        inteSELTAVOTextFile = 4
        inteTelxon = 5
        inteOPL9728 = 6
        inteCS3070 = 7
        inteBTScanner = 8
        inteCount = 9
    End Enum
    ''' <summary>
    ''' Ticker takes inteCount (9), which lies past the last loaded combo index (8).
    ''' </summary>
    Public Enum gScanType
        Telxon = EnumScanType.inteTelxon
        Ticker = EnumScanType.inteCount
    End Enum
    ''' <summary>
    ''' Public names for some scan-type positions. Each value is the combo index of the entry it is
    ''' bound to.
    ''' </summary>
    Public Enum enumScannerTypes
        Opticon_1D = EnumScanType.inteOpticon2001
        Text_File = EnumScanType.inteTextFile
        ASCII_CSV_File = EnumScanType.inteCSVFile
        Opticon_9728_X_2D_SG = EnumScanType.inteOPL9728
        Opticon_T6_1D = EnumScanType.inteCS3070
    End Enum
    Public Enum EnumOrderType
        DE = 2
        DI = 4
    End Enum
    Public Enum ENUM_ORDER_TYPE
        DO_NEW = 3
    End Enum
    Public Enum ENUM_FILTER_BY
        ALL_PRODUCTS = 0
        CATEGORY = 1
        SALES_CLASS = 2
        PRODUCT_CLASS = 3
        PRODUCT_HEADING = 4
    End Enum
    Public Enum POSErrorEnum
        ErrorState = 0
        CriticalErrorState = 1
    End Enum
    Public Enum enumMessageTypes
        Error_Message = 1
    End Enum
    ''' <summary>
    ''' intRecordNum equals EnumIDTColumns.inteColTopic, which is position 0.
    ''' </summary>
    Public Enum eidtColumnList
        intRecordNum = EnumIDTColumns.inteColTopic
    End Enum
    ''' <summary>
    ''' Each layout below follows the same pattern. A name string and, where present, a length
    ''' string are split into arrays, and the enum gives each name's index. For example,
    ''' EnumFDTColumns.inteColModified is 2, so strFDTColumn(2) is "Modified" and
    ''' strFDTColumnLength(2) is "20". The lengths stay strings and need converting before
    ''' arithmetic. inteColCount equals the number of names, so any column added or moved must
    ''' change the string and the enum together.
    ''' </summary>
    Public strFDTColumns As String = "Filename,Created,Modified,Lines"
    Public strFDTColumn() As String = strFDTColumns.Split(",")
    Public strFDTColumnLengths As String = "10,20,20,11"
    Public strFDTColumnLength() As String = strFDTColumnLengths.Split(",")
    Public Enum EnumFDTColumns
        inteColFilename
        inteColCreated
        inteColModified
        inteColLines
        inteColCount
    End Enum
    ''' <summary>
    ''' Has a name list only, with no lengths. It holds 16 names, matching inteColCount = 16.
    ''' </summary>
    Public strODTSQLColumns As String = "OrderID,EntryDt,EntryTm,Whse,Slsrep,Zeros,CustNum,ShipTo,Message,CreateDt,Route,PONum,Source,status,type,total"
    Public strODTSQLColumn() As String = strODTSQLColumns.Split(",")
    Public Enum EnumODTSQLColumns
        inteColOrderID
        inteColEntryDt
        inteColEntryTm
        inteColWhse
        inteColSlsrep
        inteColZeros
        inteColCustNum
        inteColShipTo
        inteColMessage
        inteColCreateDt
        inteColRoute
        inteColPONum
        inteColSource
        inteColStatus
        inteColType
        inteColTotal
        inteColCount
    End Enum

    Public strCDTSQLColumns As String = "Num,Customer,Address,City,State,Branch,Slsrep,NameNum"
    Public strCDTSQLColumn() As String = strCDTSQLColumns.Split(",")
    Public Enum EnumCDTSQLColumns
        inteColNum
        inteColCustomer
        inteColAddress
        inteColCity
        inteColState
        inteColBranch
        inteColSlsrep
        inteColNameNum
        inteColCount
    End Enum

    Public strCDTColumns As String = "Topic,CustNo,Customer,Address,City,St,Branch,SRNo"
    Public strCDTColumn() As String = strCDTColumns.Split(",")
    Public strCDTColumnLengths As String = "2,6,35,30,30,2,6,6"
    Public strCDTColumnLength() As String = strCDTColumnLengths.Split(",")
    Public Enum EnumCDTColumns
        inteColTopic
        inteColCustNum
        inteColCustomer
        inteColAddr1
        inteColCity
        inteColState
        inteColBranch
        inteColSRNo
        inteColCount
    End Enum
    ''' <summary>
    ''' Holds 35 names and 35 lengths, matching inteColCount = 35. The name "GauranteedRet" keeps
    ''' its spelling here, and the enum calls that column inteColGuaranteedReturn.
    ''' </summary>
    Public strIDTColumns As String = "Topic,WhseCd,ItemNum,ItemDesc,UM1,UM2,UM3,UM4,U1ss,U2ss,U3ss,U4ss,QM1,QM2,QM3,QM4,UPC1,UPC2,UPC3,UPC4,RtlPakDesc,GauranteedRet,SubItem,QOH1,QOH2,QOH3,QOH4,ItemStatus,StdSell,QOHSSU,CatNo,SCNo,PCNo,Brand,PHNo"
    Public strIDTColumn() As String = strIDTColumns.Split(",")
    Public strIDTColumnLengths As String = "2,6,6,35,3,3,3,3,1,1,1,1,5,5,5,5,15,15,15,15,10,1,6,7,7,7,7,1,1,8,2,5,5,10,4"
    Public strIDTColumnLength() As String = strIDTColumnLengths.Split(",")
    Public Enum EnumIDTColumns
        inteColTopic
        inteColWhseCd
        inteColItem
        inteColItemDesc
        inteColUM1
        inteColUM2
        inteColUM3
        inteColUM4
        inteColU1ss
        inteColU2ss
        inteColU3ss
        inteColU4ss
        inteColQM1
        inteColQM2
        inteColQM3
        inteColQM4
        inteColUPC1
        inteColUPC2
        inteColUPC3
        inteColUPC4
        inteColRtlPakDesc
        inteColGuaranteedReturn
        inteColSubItem
        inteColQOH1
        inteColQOH2
        inteColQOH3
        inteColQOH4
        inteColItemStatus
        inteColStdSell
        inteColQOHSSU
        inteColCatNo
        inteColSCNo
        inteColPCNo
        inteColBrand
        inteColPHNo
        inteColCount
    End Enum

    Public strClassDTColumns As String = "Type,Num,Name"
    Public strClassDTColumn() As String = strClassDTColumns.Split(",")
    Public strClassDTColumnLengths As String = "2,6,35"
    Public strClassDTColumnLength() As String = strClassDTColumnLengths.Split(",")
    Public Enum EnumClassDTColumns
        inteColType
        inteColNum
        inteColName
        inteColCount
    End Enum
    ''' <summary>
    ''' The Display column has length 0. The Category, sales-class, product-class, brand and heading
    ''' layouts all share the same six-column shape, with a different key and description in
    ''' positions 3 and 4.
    ''' </summary>
    Public strCatDTColumns As String = "Junk1,Topic,Junk2,CatNo,Category,Display"
    Public strCatDTColumn() As String = strCatDTColumns.Split(",")
    Public strCatDTColumnLengths As String = "48,2,18,2,35,0"
    Public strCatDTColumnLength() As String = strCatDTColumnLengths.Split(",")
    Public Enum EnumCatDTColumns
        inteColJunk1
        inteColTopic
        inteColJunk2
        inteColCatNo
        inteColCategory
        inteColDisplay
        inteColCount
    End Enum
    Public strSCDTColumns As String = "Junk1,Topic,Junk2,SCNo,SalesClass,Display"
    Public strSCDTColumn() As String = strSCDTColumns.Split(",")
    Public strSCDTColumnLengths As String = "48,2,18,5,35,0"
    Public strSCDTColumnLength() As String = strSCDTColumnLengths.Split(",")
    Public Enum EnumSCDTColumns
        inteColJunk1
        inteColTopic
        inteColJunk2
        inteColSCNo
        inteColSalesClass
        inteColDisplay
        inteColCount
    End Enum
    Public strPCDTColumns As String = "Junk1,Topic,Junk2,PCNo,ProductClass,Display"
    Public strPCDTColumn() As String = strPCDTColumns.Split(",")
    Public strPCDTColumnLengths As String = "48,2,18,5,35,0"
    Public strPCDTColumnLength() As String = strPCDTColumnLengths.Split(",")
    Public Enum EnumPCDTColumns
        inteColJunk1
        inteColTopic
        inteColJunk2
        inteColPCNo
        inteColProductClass
        inteColDisplay
        inteColCount
    End Enum
    Public strBrandDTColumns As String = "Junk1,Topic,Junk2,Brand,BrandDesc,Display"
    Public strBrandDTColumn() As String = strBrandDTColumns.Split(",")
    Public strBrandDTColumnLengths As String = "48,2,18,10,26,0"
    Public strBrandDTColumnLength() As String = strBrandDTColumnLengths.Split(",")
    Public Enum EnumBrandDTColumns
        inteColJunk1
        inteColTopic
        inteColJunk2
        inteColBrand
        inteColBrandDesc
        inteColDisplay
        inteColCount
    End Enum
    Public strPHDTColumns As String = "Junk1,Topic,Junk2,PHNo,ProductHeading,Display"
    Public strPHDTColumn() As String = strPHDTColumns.Split(",")
    Public strPHDTColumnLengths As String = "48,2,18,4,35,0"
    Public strPHDTColumnLength() As String = strPHDTColumnLengths.Split(",")
    Public Enum EnumPHDTColumns
        inteColJunk1
        inteColTopic
        inteColJunk2
        inteColPHNo
        inteColProductHeading
        inteColDisplay
        inteColCount
    End Enum
    Public strSDTColumns As String = "UPC,ItemNo,Unit,EffDt,SeqNo,Status"
    Public strSDTColumn() As String = strSDTColumns.Split(",")
    Public strSDTColumnLengths As String = "15,6,1,8,3,1"
    Public strSDTColumnLength() As String = strSDTColumnLengths.Split(",")
    Public Enum EnumSDTColumns
        inteColUPC
        inteColItemNum
        inteColUnit
        inteColEffDt
        inteColSeqNo
        inteColStatus
        inteColCount
    End Enum
    Public strPDTColumns As String = "CustNo,ItemNo,SSU,U1Price,U2Price,U3Price,U4Price,U1Retail"
    Public strPDTColumn() As String = strPDTColumns.Split(",")
    Public strPDTColumnLengths As String = "6,6,1,10,10,10,10,10"
    Public strPDTColumnLength() As String = strPDTColumnLengths.Split(",")
    Public Enum EnumPDTColumns
        inteColCustNo
        inteColItemNo
        inteColSSUnit
        inteColU1Price
        inteColU2Price
        inteColU3Price
        inteColU4Price
        inteColU1Retail
        inteColCount
    End Enum
    Public strBDTColumns As String = "Topic,ItemNum,RtlPakDesc,Price"
    Public strBDTColumn() As String = strBDTColumns.Split(",")
    Public strBDTColumnLengths As String = "1,6,10,8"
    Public strBDTColumnLength() As String = strBDTColumnLengths.Split(",")
    Public Enum EnumBDTColumns
        inteColTopic
        inteColItem
        inteColRtlPakDesc
        inteColPrice
        inteColCount
    End Enum

    ''' <summary>
    ''' Rebuilt on every CheckBatteryPercent call.
    ''' </summary>
    Public strBatteryMessage As String = ""
    ''' <summary>
    ''' Set to True by CheckBatteryPercent when the charge is 20 percent or lower.
    ''' </summary>
    Public blnAutoSaveOrders As Boolean = False

#Region "properties"
    ''' <summary>
    ''' Creates and loads the settings on first access only. If LoadAllSettings fails, its error
    ''' goes to gstrError, but the partly loaded object is still cached and returned, and the load
    ''' is not retried on later calls.
    ''' </summary>
    Public ReadOnly Property ObjSettings() As ClsDEPSettings
        Get
            If gobjSettings Is Nothing Then
                gobjSettings = New ClsDEPSettings
                If Not gobjSettings.LoadAllSettings Then
                    gstrError = gobjSettings.StrError
                End If
            End If
            Return gobjSettings
        End Get
    End Property

    ''' <summary>
    ''' Creates the events object on first access and returns the same instance afterwards.
    ''' </summary>
    Public ReadOnly Property ObjEvents() As ClsSELTAVOEvents
        Get
            If gobjEvents Is Nothing Then
                gobjEvents = New ClsSELTAVOEvents
            End If
            Return gobjEvents
        End Get
    End Property

    ''' <summary>
    ''' Starts at the module default and can be replaced at run time. Nothing shown here checks it
    ''' against the current date.
    ''' </summary>
    Public Property DateToExpire() As Date
        Get
            Return gdateToExpire
        End Get
        Set(ByVal Value As Date)
            gdateToExpire = Value
        End Set
    End Property
#End Region

#Region "converters"
    ''' <summary>
    ''' Matches "TRUE" in any letter case, but the whole string must match, so " true" or "1" gives
    ''' False. A Nothing argument makes ToUpper throw; that is caught, the message is stored and the
    ''' result is False.
    ''' </summary>
    Public Function ConvertBoolean(ByVal pstr As String) As Boolean
        Try
            If pstr.ToUpper = "TRUE" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region "nulls"
    ''' <summary>
    ''' Sentinel values that stand for "no value" in dates, numbers and text. Callers compare
    ''' against them instead of using Nothing.
    ''' </summary>
    Public ReadOnly Property DteNull() As Date
        Get
            Return gdteNull
        End Get
    End Property

    Public ReadOnly Property DblNull() As Double
        Get
            Return gdblNull
        End Get
    End Property

    Public ReadOnly Property StrNull() As String
        Get
            Return gstrNull
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fills the combo box with the first inteCount names and selects the first one. If the name
    ''' list were shorter, the index would fail inside the loop; the result would be False, with the
    ''' message in gstrError.
    ''' </summary>
    Public Function LoadScanTypesCBO(ByRef pcbo As ComboBox) As Boolean
        Try
            Dim k As Integer

            pcbo.Items.Clear()
            For k = 0 To EnumScanType.inteCount - 1
                ' The name string is split again on every pass, so each entry k is the k-th comma
                ' field.
                pcbo.Items.Add(mstrScanTypes.Split(",")(k))
            Next
            pcbo.SelectedIndex = 0
            gblnOrderTypesChanged = False
            Return True
        Catch ex As Exception
            gstrError = ex.Message
            Return False
        End Try
    End Function

#Region "format"
    ''' <summary>
    ''' Val reads the leading numeric part of the text using a period as the decimal point, and the
    ''' result is always formatted with two decimals. For example, "7" gives "7.00", "3.5kg" gives
    ''' "3.50" and "abc" gives "0.00". The decimal separator in the output follows the current
    ''' culture.
    ''' </summary>
    Public Function FormatSELTAVONumber(ByVal pstr As String, ByVal pintDec As Integer, ByVal pblnZeroFill As Boolean) As String
        Try
            Return String.Format("{0:0.00}", Val(pstr))
        Catch ex As Exception
            Return pstr
        End Try
    End Function

    ''' <summary>
    ''' Reads a CALRODOR date. Six characters are YYMMDD. Seven or more carry one leading digit that is
    ''' skipped. Example: "1240315" becomes "03/15/24". Shorter input, Nothing, or an unparseable
    ''' date returns DteNull.
    ''' </summary>
    Public Function FormatCALRODORDateToDate(ByVal pstrDate As String) As Date
        ' Starting from gdteNull means the Catch branch also returns the null date when parsing
        ' fails.
        Dim dte As Date = gdteNull
        Try
            If pstrDate.Length < 6 Then
                Return gdteNull
            ElseIf pstrDate.Length < 7 Then
                ' This month/day/year text is parsed with the invariant culture, so the result
                ' does not depend on the machine's regional settings.
                dte = Date.ParseExact(Mid$(pstrDate, 3, 2) & "/" & Mid$(pstrDate, 5, 2) & "/" & Mid$(pstrDate, 1, 2), "M/d/yy", CultureInfo.InvariantCulture)
                Return dte
            Else
                ' Skips the first character and reads the next six as YYMMDD, so any characters
                ' after the seventh are ignored. For example, "12403159" is read as 03/15/24. With
                ' the invariant Gregorian calendar, "yy" values up to 29 land in the 2000s and
                ' values of 30 or more in the 1900s.
                dte = Date.ParseExact((Mid$(pstrDate, 4, 2) & "/" & Mid$(pstrDate, 6, 2) & "/" & Mid$(pstrDate, 2, 2)), "M/d/yy", CultureInfo.InvariantCulture)
                Return dte
            End If
        Catch ex As Exception
            Return dte
        End Try
    End Function

    ''' <summary>
    ''' Builds "1" &amp; YY &amp; MM &amp; DD. Example: 15 March 2024 gives "1240315", which
    ''' FormatCALRODORDateToDate reads back. The leading digit is always "1" whatever the century.
    ''' </summary>
    Public Function FormatDateToCALRODORDate(ByVal pDate As Date) As String
        Dim strDate As String = ""
        Try
            strDate = "1"
            ' Takes characters 3-4 of the year text, so 2024 gives "24".
            strDate &= Mid$(Year(pDate).ToString, 3, 2)
            ' The month and the day are zero-padded to two digits, so March gives "03" and the 5th
            ' gives "05".
            If Month(pDate) > 9 Then
                strDate &= Month(pDate).ToString
            Else
                strDate &= "0" & Month(pDate).ToString
            End If
            If DatePart(DateInterval.Day, pDate) > 9 Then
                strDate &= DatePart(DateInterval.Day, pDate).ToString
            Else
                strDate &= "0" & DatePart(DateInterval.Day, pDate).ToString
            End If
            Return strDate
        Catch ex As Exception
            Return strDate
        End Try
    End Function
#End Region

#Region "file handling"
    ''' <summary>
    ''' Directory.GetFiles is called without a search option, so only files directly in the folder
    ''' that match the pattern are removed; subfolders stay. A missing folder throws here, which is
    ''' caught, so the function returns False and the message goes to gstrError.
    ''' </summary>
    Public Function RecursiveDelete(ByVal pstrDirectory As String, Optional ByVal pstrBegins As String = "*") As Boolean
        Try
            If Directory.Exists(pstrDirectory) = False Then
                RecursiveDelete = False
                Throw New DirectoryNotFoundException(pstrDirectory & " cannot be found! Please retry your request")
            End If
            For Each strFile As String In Directory.GetFiles(pstrDirectory, pstrBegins)
                Try
                    ' A file that cannot be deleted is skipped silently, and the function still
                    ' returns True once the loop ends.
                    File.Delete(strFile)
                Catch ex As Exception
                End Try
            Next
            RecursiveDelete = True
            gstrError = "All files deleted successfully!"
        Catch ex As Exception
            RecursiveDelete = False
            gstrError = ex.Message
        End Try
    End Function
#End Region

#Region "item properties"
    ''' <summary>
    ''' The event codes are spaced in hundreds, with start at 100 and stop at 900.
    ''' </summary>
    Public Enum GenuEventLog
        inteDEStarted = 100
        inteDEUpload = 200
        inteDEDownload = 300
        inteDEWarning = 400
        inteDEError = 500
        inteDEMessage = 600
        inteDEStopped = 900
    End Enum

    ''' <summary>
    ''' Returns a fixed sample barcode for IDs 1 to 14. Case 8 and any ID outside that range return
    ''' an empty string.
    ''' </summary>
    Public Function GetTestBarcodeSELTAVO(ByVal pintTestID As Integer) As String
        Try
            Select Case pintTestID
                Case 1
                    Return "99900000343821"
                Case 2
                    Return "9900000343821"
                Case 3
                    Return "900001001119"
                Case 4
                    Return "000003438219"
                Case 5
                    Return "012546620635"
                Case 6
                    Return "00001001119"
                Case 7
                    Return "00141307"
                Case 8
                    Return ""
                Case 9
                    Return "????????"
                Case 10
                    Return "????????"
                Case 11
                    Return "90014139"
                Case 12
                    Return "00141307"
                Case 13
                    Return "001413"
                Case 14
                    Return "??????"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            Return mstrError
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed sample barcode for IDs 1 to 14, and an empty string for any other ID.
    ''' </summary>
    Public Function GetTestBarcodeSHE(ByVal pintTestID As Integer) As String
        Try
            Select Case pintTestID
                Case 1
                    Return "000001"
                Case 2
                    Return "000000004152"
                Case 3
                    Return "204023"
                Case 4
                    Return "00000109"
                Case 5
                    Return "02040238"
                Case 6
                    Return "92040239"
                Case 7
                    Return "00000199"
                Case 8
                    Return "03000000009"
                Case 9
                    Return "02040005168"
                Case 10
                    Return "903000000009"
                Case 11
                    Return "043650530059"
                Case 12
                    Return "008346238491"
                Case 13
                    Return "9904365053005"
                Case 14
                    Return "99904365053005"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            Return mstrError
        End Try
    End Function

    ''' <summary>
    ''' Expands a six-digit zero-suppressed UPC into 11 digits with a leading "0" and no check
    ''' digit, choosing the layout from the last digit. Input that is not exactly six characters, or
    ''' that fits no branch, gives "".
    ''' </summary>
    Public Function ExpandUPC(ByVal pstrZeroSupUPC As String) As String
        Dim strFullUpc As String
        If Len(pstrZeroSupUPC) <> 6 Then
            Return ""
        Else
            ' A last digit of 5-9 keeps the first five digits and moves that digit to the end. For
            ' example, "123455" gives "0" & "12345" & "0000" & "5" = "01234500005".
            If Mid(pstrZeroSupUPC, 5, 1) <> "0" And Mid(pstrZeroSupUPC, 6, 1) > "4" Then
                strFullUpc = "0" & Mid(pstrZeroSupUPC, 1, 5) & "0000" & Mid(pstrZeroSupUPC, 6, 1)
            ElseIf Mid(pstrZeroSupUPC, 4, 1) <> "0" And Mid(pstrZeroSupUPC, 6, 1) = "4" Then
                strFullUpc = "0" & Mid(pstrZeroSupUPC, 1, 4) & "00000" & Mid(pstrZeroSupUPC, 5, 1)
            ElseIf Mid(pstrZeroSupUPC, 3, 1) >= "3" And Mid(pstrZeroSupUPC, 3, 1) <= "9" And Mid(pstrZeroSupUPC, 6, 1) = "3" Then
                strFullUpc = "0" & Mid(pstrZeroSupUPC, 1, 3) & "00000" & Mid(pstrZeroSupUPC, 4, 2)
            ElseIf Mid(pstrZeroSupUPC, 6, 1) >= "0" And Mid(pstrZeroSupUPC, 6, 1) <= "2" Then
                strFullUpc = "0" & Mid(pstrZeroSupUPC, 1, 2) & Mid(pstrZeroSupUPC, 6, 1) & "0000" & Mid(pstrZeroSupUPC, 3, 3)
            ElseIf Mid(pstrZeroSupUPC, 1, 1) = "0" And Mid(pstrZeroSupUPC, 2, 1) >= "1" And Mid(pstrZeroSupUPC, 2, 1) <= "7" Then
                strFullUpc = "0" & Mid(pstrZeroSupUPC, 1, 5) & "0000" & Mid(pstrZeroSupUPC, 6, 1)
            Else
                strFullUpc = ""
            End If
            Return strFullUpc
        End If
    End Function

    ''' <summary>
    ''' Inverts ExpandUPC. A 10-digit input gets a leading "0", and a 12-digit input loses its
    ''' twelfth character. The branches are tried in order, and the first one whose zero run fits
    ''' wins; a number with no suppressible form gives "".
    ''' </summary>
    Public Function ZeroSuppressUPC(ByVal pstrFullUPC As String) As String
        If Len(pstrFullUPC) < 10 Or Len(pstrFullUPC) > 12 Then
            Return ""
        End If
        If Len(pstrFullUPC) = 10 Then
            pstrFullUPC = "0" & pstrFullUPC
        ElseIf Len(pstrFullUPC) = 12 Then
            pstrFullUPC = Left(pstrFullUPC, 11)
        End If
        If Mid(pstrFullUPC, 2, 1) = "0" And Val(Mid(pstrFullUPC, 3, 4)) >= 1000 And Val(Mid(pstrFullUPC, 3, 4)) <= 7999 And Val(Mid(pstrFullUPC, 7, 4)) = 0 Then
            Return Mid(pstrFullUPC, 2, 5) & Mid(pstrFullUPC, 11, 1)
        ElseIf Mid(pstrFullUPC, 4, 1) >= "0" And Mid(pstrFullUPC, 4, 1) <= "2" And Val(Mid(pstrFullUPC, 5, 4)) = 0 Then
            Return Mid(pstrFullUPC, 2, 2) & Mid(pstrFullUPC, 9, 3) & Mid(pstrFullUPC, 4, 1)
        ElseIf Mid(pstrFullUPC, 4, 1) >= "3" And Mid(pstrFullUPC, 4, 1) <= "9" And Val(Mid(pstrFullUPC, 5, 5)) = 0 Then
            Return Mid(pstrFullUPC, 2, 3) & Mid(pstrFullUPC, 10, 2) & "3"
        ElseIf Mid(pstrFullUPC, 5, 1) <> "0" And Val(Mid(pstrFullUPC, 6, 5)) = 0 Then
            Return Mid(pstrFullUPC, 2, 4) & Mid(pstrFullUPC, 11, 1) & "4"
        ElseIf Mid(pstrFullUPC, 6, 1) <> "0" And Val(Mid(pstrFullUPC, 7, 4)) = 0 And Mid(pstrFullUPC, 11, 1) > "4" Then
            Return Mid(pstrFullUPC, 2, 5) & Mid(pstrFullUPC, 11, 1)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Appends a modulo-10 check digit. The first character and every second one after it are
    ''' weighted 3, and the rest are weighted 1; any non-digit character counts as 0. For example,
    ''' "01200000345" gives 3 × 10 + 5 = 35, so the remainder is 5, the digit is 10 - 5 = 5 and the
    ''' result is "012000003455".
    ''' </summary>
    Public Function CalculateCheckDigit(ByVal pstrBarcode As String) As String
        Dim intEvens As Integer = 0
        Dim intOdds As Integer = 0
        Dim intSum As Integer = 0
        Dim fltCalc As Single
        Dim blnEven As Boolean = True

        Try
            For Each chr As Char In pstrBarcode
                If blnEven Then
                    intEvens += CInt(Val(chr))
                    intSum += CInt(Val(chr)) * 3
                Else
                    intOdds += CInt(Val(chr))
                    intSum += CInt(Val(chr))
                End If
                blnEven = Not blnEven
            Next
            ' The weighted total is rebuilt here from the two separate sums, replacing the running
            ' intSum from the loop.
            intEvens *= 3
            intSum = intEvens + intOdds
            ' Gets the remainder from the fractional part of total / 10 rather than Mod. Assigning
            ' the Single back to an Integer rounds it, so 3.5 gives 0.5 × 10 = 5.
            fltCalc = intSum / 10
            intSum = (fltCalc - Int(fltCalc)) * 10
            ' A remainder of 0 keeps digit 0, because 10 - 0 would need two digits.
            If Not intSum = 0 Then
                intSum = 10 - intSum
            End If
            Return pstrBarcode & intSum.ToString()
        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Looks the barcode up with unit "0" and returns the found line through tobjLine.
    ''' </summary>
    Public Function FindViaCALRODORLogicITM(ByVal tstrBarcode As String, ByRef tobjLine As ClsSQLOrderLine) As Boolean
        Try
            If FindItemInItemsFile(tstrBarcode, "0", tobjLine) Then Return True
            Return False
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces pobjLine with a new empty line first, so on a miss the caller gets that empty line
    ''' rather than its previous object. The search uses the first warehouse in the settings, and
    ''' reading ObjSettings loads the settings if this is the first use.
    ''' </summary>
    Private Function FindItemInItemsFile(ByVal pstrBarcode As String, ByVal pstrUnit As String, ByRef pobjLine As ClsSQLOrderLine) As Boolean
        Dim strBarcode As String
        Dim objItem As ClsDEPItem
        Dim blnFound As Boolean = False
        Try
            strBarcode = pstrBarcode
            objItem = New ClsDEPItem
            pobjLine = New ClsSQLOrderLine

            'find in items file
            If ObjSettings.BlnMultipleWarehouse Then
                ' A match counts only when FindWhseItem returns True and the selected line number
                ' is above 0; the line comes from the order's selected line.
                If ObjSettings.ObjSelOrder.ObjLines.FindWhseItem(ObjSettings.StrWarehouse(0), strBarcode, pstrUnit) Then
                    pobjLine = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine
                    blnFound = ObjSettings.ObjSelOrder.ObjLines.IntSelLineNum > 0
                End If
            Else
                If ObjSettings.ObjSelOrder.ObjLines.FindWhseItem(ObjSettings.StrWarehouse(0), strBarcode, pstrUnit) Then
                    pobjLine = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine
                    blnFound = ObjSettings.ObjSelOrder.ObjLines.IntSelLineNum > 0
                End If
            End If
            If blnFound Then
                Return True
            Else
                ' Stored in mstrError, so the reason for a miss is not returned to the caller.
                mstrError = "Item not in items file"
                Return False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the charge as a percentage (a Single), or -1 if reading the power status throws. No
    ''' return type is declared, so callers receive it as Object.
    ''' </summary>
    Public Function CheckBatteryPercent()
        Try
            Dim Info As PowerStatus = SystemInformation.PowerStatus
            Dim fltLifePercent As Single

            strBatteryMessage = ""
            ' BatteryLifePercent is a fraction, so 0.15 becomes 15.
            fltLifePercent = Info.BatteryLifePercent
            fltLifePercent = fltLifePercent * 100

            ' At 20 percent or below, auto-save is turned on, and above it is turned off again.
            ' For example, 15 sets True and 21 sets False.
            If fltLifePercent <= 20 Then
                blnAutoSaveOrders = True
            Else
                blnAutoSaveOrders = False
            End If

            strBatteryMessage &= "Power Line Status: " & CStr(Info.PowerLineStatus) & vbNewLine
            strBatteryMessage &= "Battery Life Percent: " & CStr(fltLifePercent) & vbNewLine
            strBatteryMessage &= "Battery Charge Status: " & CStr(Info.BatteryChargeStatus) & vbNewLine
            strBatteryMessage &= "Battery life remaining: " & CStr(Info.BatteryLifeRemaining) & vbNewLine
            strBatteryMessage &= "Auto Save Mode: " & CStr(blnAutoSaveOrders) & vbNewLine
            Return fltLifePercent
        Catch ex As Exception
            mstrError = ex.Message
            Return -1
        End Try
    End Function
#End Region

End Module
