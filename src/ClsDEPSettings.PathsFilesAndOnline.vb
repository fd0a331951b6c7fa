' Holds the settings object's folder, file-name and host-connection values, and builds full path
' strings from them each time they are read. Most properties read or write a backing field. The
' computed ones join a base folder, gstrPathSep and a name, so changing a base path or name
' changes every path built from it. Names for order, price, receive and INI files depend on
' IntModeIndex: 0 builds an "S" name from the salesman number, and any other value builds a "C"
' name from the customer number. StrPriceFilename and StrRCVDataFilename can reassign IntModeIndex
' when read, which changes what later mode-based properties return. RestoreDefaultSettings resets
' feature flags and related values, and BlnJSONFiles switches the import-file extensions between
' ".DAT" and ".JS".
Partial Public Class ClsDEPSettings

#Region "   Private Variables"

    '   App Settings

    'New
#End Region

#Region "   Settings By Mode"
    ''' <summary>
    ''' The plain path properties down to StrAudioPath store the value exactly as given, with no
    ''' trimming, checking or added separator.
    ''' </summary>
    Public Property StrInstallPath() As String
        Get
            Return mstrInstallPath
        End Get
        Set(ByVal strSet As String)
            mstrInstallPath = strSet
        End Set
    End Property

    Public Property StrLabelSheetPath() As String
        Get
            Return mstrLabelSheetPath
        End Get
        Set(ByVal strSet As String)
            mstrLabelSheetPath = strSet
        End Set
    End Property
    Public Property StrLabelVersionsPath() As String
        Get
            Return mstrLabelVersionsPath
        End Get
        Set(ByVal strSet As String)
            mstrLabelVersionsPath = strSet
        End Set
    End Property
    Public Property StrLabelAutoBatchesPath() As String
        Get
            Return mstrLabelAutoBatchesPath
        End Get
        Set(ByVal strSet As String)
            mstrLabelAutoBatchesPath = strSet
        End Set
    End Property
    Public Property StrLabelAutoBatchesSavePath() As String
        Get
            Return mstrLabelAutoBatchesSavePath
        End Get
        Set(ByVal strSet As String)
            mstrLabelAutoBatchesSavePath = strSet
        End Set
    End Property
    Public Property StrLibraryPath() As String
        Get
            Return mstrLibraryPath
        End Get
        Set(ByVal strSet As String)
            mstrLibraryPath = strSet
        End Set
    End Property
    Public Property StrSettingsPath() As String
        Get
            Return mstrSettingsPath
        End Get
        Set(ByVal strSet As String)
            mstrSettingsPath = strSet
        End Set
    End Property
    Public Property StrTempPath() As String
        Get
            Return mstrTempPath
        End Get
        Set(ByVal strSet As String)
            mstrTempPath = strSet
        End Set
    End Property
    Public Property StrOrderSheetPath() As String
        Get
            Return mstrOrderSheetPath
        End Get
        Set(ByVal strSet As String)
            mstrOrderSheetPath = strSet
        End Set
    End Property
    Public Property StrAudioPath() As String
        Get
            Return mstrAudioPath
        End Get
        Set(ByVal strSet As String)
            mstrAudioPath = strSet
        End Set
    End Property

    ''' <summary>
    ''' Import data paths are the local import folder, gstrPathSep, a base name and an extension.
    ''' The extension is read from the matching Ext property, so it follows BlnJSONFiles. Example
    ''' with gstrPathSep "\": "C:\Imp" and "ITEMS" give "C:\Imp\ITEMS.DAT" with JSON off and
    ''' "C:\Imp\ITEMS.JS" with JSON on.
    ''' </summary>
    Public ReadOnly Property StrItemPathFile As String
        Get
            Return StrLocalImportPath + gstrPathSep + StrImportItemFile + StrImportItemFileExt
        End Get
    End Property
    Public ReadOnly Property StrClassPathFile As String
        Get
            Return StrLocalImportPath + gstrPathSep + StrImportClassFile + StrImportClassFileExt
        End Get
    End Property
    Public ReadOnly Property StrCustomerPathFile As String
        Get
            Return StrLocalImportPath + gstrPathSep + StrImportCustFile + StrImportCustFileExt
        End Get
    End Property
    Public ReadOnly Property StrScanPathFile As String
        Get
            Return StrLocalImportPath + gstrPathSep + StrImportScanFile + StrImportScanFileExt
        End Get
    End Property
    ''' <summary>
    ''' The file name comes from StrPriceFilename, so reading this path can also reassign
    ''' IntModeIndex.
    ''' </summary>
    Public ReadOnly Property StrPricePathFile As String
        Get
            Return StrLocalImportPath + gstrPathSep + StrPriceFilename
        End Get
    End Property
    ''' <summary>
    ''' When StrAltPriceFilename is empty (mode not 0, or no alternate number), the result is the
    ''' import folder followed only by the separator.
    ''' </summary>
    Public ReadOnly Property StrAltPricePathFile As String
        Get
            Return StrLocalImportPath + gstrPathSep + StrAltPriceFilename
        End Get
    End Property
    '   Test File
    Public ReadOnly Property StrTestPathFile As String
        Get
            ' The test file sits in the local export folder, not the import folder. StrTestFile
            ' below exposes the same field read-only.
            Return StrLocalExportPath + gstrPathSep + mstrTestFile
        End Get
    End Property

    Public ReadOnly Property StrTestFile As String
        Get
            Return mstrTestFile
        End Get
    End Property
#End Region

#Region "   CALRODOROfficePaths"
    '   Setup paths for saving from DO
    Public Property StrCALRODOROfficePath() As String
        Get
            Return mstrCALRODOROfficePath
        End Get
        Set(ByVal strSet As String)
            mstrCALRODOROfficePath = strSet
        End Set
    End Property
    '   Setup filenames for saving from DO
    Public ReadOnly Property StrDOOGFilename As String
        Get
            Return "DOOG.PDF"
        End Get
    End Property
    ''' <summary>
    ''' Office output files have fixed names directly under StrCALRODOROfficePath. Example: "D:\DO" gives
    ''' "D:\DO\DOOG.PDF".
    ''' </summary>
    Public ReadOnly Property StrDOOGPathFile As String
        Get
            Return StrCALRODOROfficePath + gstrPathSep + StrDOOGFilename
        End Get
    End Property
    Public ReadOnly Property StrDOHotListFilename As String
        Get
            Return "HOTLST.CSV"
        End Get
    End Property
    Public ReadOnly Property StrDOHotListPathFile As String
        Get
            Return StrCALRODOROfficePath + gstrPathSep + StrDOHotListFilename
        End Get
    End Property
    Public ReadOnly Property StrDOVoidsFilename As String
        Get
            Return "VOIDS.CSV"
        End Get
    End Property
    Public ReadOnly Property StrDOVoidsPathFile As String
        Get
            Return StrCALRODOROfficePath + gstrPathSep + StrDOVoidsFilename
        End Get
    End Property
#End Region

#Region "   DBCnnString"

    Public Property StrRetailLabelsPath As String
        Get
            Return mstrRetailLabelsPath
        End Get
        Set(value As String)
            mstrRetailLabelsPath = value
        End Set
    End Property

    ''' <summary>
    ''' Each salesman or customer gets its own subfolder under the office path. The number is
    ''' trimmed, so " 12" and "12" map to the same folder. Example: mode 0, office path "D:\DO" and
    ''' StrSlsmnNo " 12" give "D:\DO\S12".
    ''' </summary>
    Public ReadOnly Property StrDOSRPath As String
        Get
            Select Case IntModeIndex
                Case 0
                    Return StrCALRODOROfficePath + gstrPathSep + "S" + StrSlsmnNo.Trim()
                Case Else
                    Return StrCALRODOROfficePath + gstrPathSep + "C" + StrCustNo.Trim()
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same prefix and trimmed number as StrDOSRPath, so the file name matches its folder
    ''' name. Example: mode 3 with StrCustNo "000123" gives "C000123.DOR".
    ''' </summary>
    Public ReadOnly Property StrDOSRFilename As String
        Get
            Dim strTemp As String = ""
            Select Case IntModeIndex
                Case 0
                    strTemp = "S" + StrSlsmnNo.Trim()
                Case Else
                    strTemp = "C" + StrCustNo.Trim()
            End Select
            strTemp += ".DOR"
            Return strTemp
        End Get
    End Property
    ''' <summary>
    ''' Joins folder and file. Mode 0 with salesman "12" and office path "D:\DO" gives
    ''' "D:\DO\S12\S12.DOR".
    ''' </summary>
    Public ReadOnly Property StrDOSRPathFilename As String
        Get
            Return StrDOSRPath + gstrPathSep + StrDOSRFilename
        End Get
    End Property

    ''' <summary>
    ''' Builds the same name as StrRCVFilename: prefix, untrimmed number, device code, then a dot
    ''' and StrRCVCode.
    ''' </summary>
    Public ReadOnly Property StrExampleRCVFilename As String
        Get
            Dim strTemp As String = ""
            Select Case IntModeIndex
                Case 0
                    strTemp = "S" + StrSlsmnNo
                Case Else
                    strTemp = "C" + StrCustNo
            End Select
            strTemp += StrDeviceCode
            strTemp += "." + StrRCVCode
            Return strTemp
        End Get
    End Property
    ''' <summary>
    ''' Unlike the order-file names, the number here is not trimmed, so any stored spaces stay in
    ''' the name. Example: mode 0, StrSlsmnNo "12", StrDeviceCode "A1" and StrRCVCode "RCV" give
    ''' "S12A1.RCV".
    ''' </summary>
    Public ReadOnly Property StrRCVFilename As String
        Get
            Dim strTemp As String = ""
            IntModeIndex = IntModeIndex
            Select Case IntModeIndex
                Case 0
                    strTemp = "S" + StrSlsmnNo
                Case Else
                    strTemp = "C" + StrCustNo
            End Select
            strTemp += StrDeviceCode
            strTemp += "." + StrRCVCode
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Reading this can change IntModeIndex for the whole object. When the salesman number is
    ''' exactly "None" or empty (case-sensitive, not trimmed), the mode is set to 2 in corporate
    ''' mode or 1 otherwise, so the name takes the customer form. Example: StrSlsmnNo "None",
    ''' StrCustNo "000123" and StrDeviceCode "A1" give "C000123A1.DAT". Otherwise the current mode
    ''' is used unchanged.
    ''' </summary>
    Public ReadOnly Property StrRCVDataFilename As String
        Get
            Dim strTemp As String = ""
            IntModeIndex = IntModeIndex
            If StrSlsmnNo = "None" Or StrSlsmnNo = "" Then
                If BlnCorporateMode Then
                    IntModeIndex = 2
                Else
                    IntModeIndex = 1
                End If
            End If
            Select Case IntModeIndex
                Case 0
                    strTemp = "S" + StrSlsmnNo
                Case Else
                    strTemp = "C" + StrCustNo
            End Select
            strTemp += StrDeviceCode
            strTemp += ".DAT"
            Return strTemp
        End Get
    End Property
    ''' <summary>
    ''' Placed in the local export folder. The folder is read from its field directly rather than
    ''' through StrLocalExportPath.
    ''' </summary>
    Public ReadOnly Property StrRCVDataPathFile As String
        Get
            Return mstrLocalExportPath + gstrPathSep + StrRCVDataFilename
        End Get
    End Property

    ''' <summary>
    ''' Same prefix and number rule as StrRCVFilename, with ".INI" in place of the receive code.
    ''' IntModeIndex is only read here.
    ''' </summary>
    Public ReadOnly Property StrRCVINIFilename As String
        Get
            Dim strTemp As String = ""
            Select Case IntModeIndex
                Case 0
                    strTemp = "S" + StrSlsmnNo
                Case Else
                    strTemp = "C" + StrCustNo
            End Select
            strTemp += StrDeviceCode
            strTemp += ".INI"
            Return strTemp
        End Get
    End Property


    ''' <summary>
    ''' Reading this can reassign IntModeIndex. The check trims and upper-cases the salesman number,
    ''' so " none " matches. It also needs a six-character trimmed customer number and a non-blank
    ''' corporate list. When all three hold, it sets mode 1, or mode 2 when the list is not
    ''' "000000"; either way the name takes the customer form. Example: StrSlsmnNo "NONE", StrCustNo
    ''' "123456" and StrCorpCustNos "000000" give mode 1 and "C123456.PRC". If the check fails, the
    ''' current mode is used unchanged.
    ''' </summary>
    Public ReadOnly Property StrPriceFilename As String
        Get
            Dim strResult As String = ""
            'Default to customer (corp check)
            If StrSlsmnNo.Trim.ToUpper = "NONE" AndAlso StrCustNo.Trim.Length = 6 AndAlso StrCorpCustNos.Trim().Length > 0 Then
                IntModeIndex = 1 'Check Corp First
                If StrCorpCustNos.Trim <> "000000" Then
                    'Use CustNo if not Corp
                    IntModeIndex = 2
                End If
            End If

            Select Case IntModeIndex
                'most SR/Customer use customer Index
                'If SR specifig is selected use SR
                Case 0
                    strResult = "S" + StrSlsmnNo
                Case Else
                    strResult = "C" + StrCustNo
            End Select
            strResult += ".PRC"
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' The alternate salesman folder exists only in mode 0, and StrAltSRNos is trimmed before use.
    ''' Any other mode returns an empty string.
    ''' </summary>
    Public ReadOnly Property StrDOAltSRPath As String
        Get
            Select Case IntModeIndex
                Case 0
                    Return StrCALRODOROfficePath + gstrPathSep + "S" + StrAltSRNos.Trim
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property StrDOAltSRFilename As String
        Get
            Dim strTemp As String = ""
            Select Case IntModeIndex
                Case 0
                    strTemp = "S" + StrAltSRNos.Trim
                Case Else
                    strTemp = ""
            End Select
            strTemp += ".DOR"
            Return strTemp
        End Get
    End Property
    ''' <summary>
    ''' In mode 0 with StrAltSRNos " 7 " and office path "D:\DO", this gives "D:\DO\S7\S7.DOR".
    ''' </summary>
    Public ReadOnly Property StrDOAltSRPathFilename As String
        Get
            Return StrDOAltSRPath + gstrPathSep + StrDOAltSRFilename
        End Get
    End Property

    ''' <summary>
    ''' Returns a name only in mode 0 with a non-blank alternate number, and an empty string
    ''' otherwise. The blank test trims, but the name uses the stored value as it is, so "7" gives
    ''' "S7.PRC".
    ''' </summary>
    Public ReadOnly Property StrAltPriceFilename As String
        Get
            Dim strResult As String = ""
            Select Case IntModeIndex
                Case 0
                    If StrAltSRNos.Trim <> "" Then
                        strResult = "S" + StrAltSRNos
                        strResult += ".PRC"
                    End If
            End Select
            Return strResult
        End Get
    End Property

    '   SR/Customer Specific INI file
    Public ReadOnly Property StrRCVINIPathFile As String
        Get
            ' The folder comes from the shared modDEPGlobals.ObjSettings object rather than this
            ' instance. The file name still comes from this instance's mode and numbers.
            Return modDEPGlobals.ObjSettings.StrCALRODORPath + gstrPathSep + StrRCVINIFilename
        End Get
    End Property

    '   Entire Default INI file
    Public ReadOnly Property StrRCVDefaultINIFilename As String
        Get
            ' Mode 0 gives "Salesrep.INI" and any other mode gives "Customer.INI". The name has no
            ' salesman, customer or device part.
            Dim strResult As String = ""
            Select Case IntModeIndex
                Case 0
                    strResult = "Salesrep"
                Case Else
                    strResult = "Customer"
            End Select
            strResult += ".INI"
            Return strResult
        End Get
    End Property
    Public ReadOnly Property StrRCVDefaultINIPathFile As String
        Get
            ' Resolved against the same global StrCALRODORPath as StrRCVINIPathFile, so the
            ' default and the specific INI files share one folder.
            Return modDEPGlobals.ObjSettings.StrCALRODORPath + gstrPathSep + StrRCVDefaultINIFilename
        End Get
    End Property

#End Region

#Region "   DBFile"
    Public ReadOnly Property StrDBFilename As String
        Get
            Return mstrDBFilename
        End Get
    End Property
    Public ReadOnly Property StrDBPathFile As String
        Get
            ' The database file lives in the local import folder, next to the imported data files.
            Return mstrLocalImportPath & gstrPathSep & mstrDBFilename
        End Get
    End Property
#End Region

#Region "   RestoreDefaultsSettings"

    ''' <summary>
    ''' Resets feature flags and the warehouse, company, login, license and item-file values to
    ''' fixed defaults, then returns True. On an exception, it keeps the message in mstrError and
    ''' returns False. Paths, host connection settings and the customer and salesman numbers are not
    ''' changed.
    ''' </summary>
    Public Function RestoreDefaultSettings() As Boolean
        Try
            'Returns false if error occurs
            mstrCorpCustNos = "000000"
            mstrAltSRNos = ""
            mblnAllowCR = False
            mstrReasons = ""
            mblnDefaultCreditsToUM1 = False
            mblnAllowLabels = False
            mblnAllowAutoLabels = False
            mblnAllowRetailInv = False
            mblnAllowPrebooks = False
            mblnAllowPriceChg = False
            mblnAllowRoutes = False
            mblnAllowPOs = False
            mblnMultipleWarehouse = False
            mstrWarehouses = ""
            mstrDefaultWarehouse = ""
            mblnClearScanner = True
            mblnAutoUpdateFiles = False

            mblnAllowUnit1 = False
            mblnAllowUnit2 = False
            mblnAllowUnit3 = False
            mblnAllowUnit4 = False

            mblnDisplayTicker = False

            mblnMultipleOpen = False
            mblnLabelPrinting = False
            mblnScreenRotate = False
            mblnCALRODORConnect = False
            mblnShowPricing = False
            mblnOrdEntryV2 = False

            mstrDCSite = ""
            mstrDCUser = ""
            mstrDCPass = ""

            mblnCALRODORClasses = False
            mblnCALRODOROffice = False
            mblnCompanyWeb = False
            mstrCompanySite = ""
            mblnCompanyEmail = False
            mstrCompanyEmail = ""
            mstrCatsToExclude = ""

            mblnInfobate = False
            mstrInfobateSite = ""

            mblnVoidsReport = False
            mblnProductCatalog = False

            mblnEnablePrinting = False
            mintLicenseTypeIndex = 3
            mintDistTypeIndex = 0
            mstrLicenseUser = ""
            mstrLicenseKey = ""

            ' The item base name and extension are reset together with mblnJSONFiles = False
            ' below, so StrItemFile reads "ITEMS.DAT" afterwards.
            mstrImportItemFile = "ITEMS"
            mstrImportItemFileExt = ".DAT"
            mblnJSONFiles = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "   Online"

    Public Property BlnNewVersion() As Boolean
        Get
            Return mblnNewVersion
        End Get
        Set(ByVal blnSet As Boolean)
            mblnNewVersion = blnSet
        End Set
    End Property
    Public Property BlnWriteToLog() As Boolean
        Get
            Return mblnWriteToLog
        End Get
        Set(ByVal blnSet As Boolean)
            mblnWriteToLog = blnSet
        End Set
    End Property
    Public Property BlnTestCnnOnStart() As Boolean
        Get
            Return mblnTestCnnOnStart
        End Get
        Set(ByVal blnSet As Boolean)
            mblnTestCnnOnStart = blnSet
        End Set
    End Property
    Public Property StrHostFTPSite() As String
        Get
            Return mstrHostFTPSite
        End Get
        Set(ByVal strSet As String)
            mstrHostFTPSite = strSet
        End Set
    End Property

    Public Property BlnHostUseInternal() As Boolean
        Get
            Return mblnHostUseInternal
        End Get
        Set(ByVal blnSet As Boolean)
            mblnHostUseInternal = blnSet
        End Set
    End Property
    Public Property StrHostFTPSiteI() As String
        Get
            Return mstrHostFTPSiteI
        End Get
        Set(ByVal strSet As String)
            mstrHostFTPSiteI = strSet
        End Set
    End Property
    Public Property StrHostFTPPort As String
        Get
            Return mstrHostFTPPort
        End Get
        Set(value As String)
            mstrHostFTPPort = value
        End Set
    End Property
    Public Property StrHostCnnTimeout As String
        Get
            ' A blank timeout is replaced by "10000" and written back into the field during the
            ' read, so later reads return the stored default.
            If mstrHostCnnTimeout.Trim.Length = 0 Then mstrHostCnnTimeout = "10000"
            Return mstrHostCnnTimeout
        End Get
        Set(value As String)
            mstrHostCnnTimeout = value
        End Set
    End Property

    Public Property StrHostCALRODORFolder() As String
        Get
            Return mstrHostCALRODORFolder
        End Get
        Set(ByVal strSet As String)
            mstrHostCALRODORFolder = strSet
        End Set
    End Property
    ''' <summary>
    ''' Folder names are joined with no separator added. The base or the subfolder value must supply
    ''' it. Example: "CALRODOR/" and "IN" give "CALRODOR/IN".
    ''' </summary>
    Public ReadOnly Property StrHostCALRODORFolderIn As String
        Get
            Return mstrHostCALRODORFolder + mstrHostCALRODORFolderIn
        End Get
    End Property
    Public ReadOnly Property StrHostCALRODORFolderOut As String
        Get
            Return mstrHostCALRODORFolder + mstrHostCALRODORFolderOut
        End Get
    End Property
    Public ReadOnly Property StrHostCALRODORFolderDevices As String
        Get
            Return mstrHostCALRODORFolder + mstrHostCALRODORFolderDevices
        End Get
    End Property
    Public ReadOnly Property StrHostCALRODORFolderDO() As String
        Get
            Return mstrHostCALRODORFolder + mstrHostCALRODORFolderDO
        End Get
    End Property

    Public Property BlnHostUsePassive() As Boolean
        Get
            Return mblnHostUsePassive
        End Get
        Set(ByVal blnSet As Boolean)
            mblnHostUsePassive = blnSet
        End Set
    End Property
    Public Property BlnHostUseBinary() As Boolean
        Get
            Return mblnHostUseBinary
        End Get
        Set(ByVal blnSet As Boolean)
            mblnHostUseBinary = blnSet
        End Set
    End Property
    Public Property BlnHostKeepAlive() As Boolean
        Get
            Return mblnHostKeepAlive
        End Get
        Set(ByVal blnSet As Boolean)
            mblnHostKeepAlive = blnSet
        End Set
    End Property
    Public Property BlnHostEnableSSL() As Boolean
        Get
            Return mblnHostEnableSSL
        End Get
        Set(ByVal blnSet As Boolean)
            mblnHostEnableSSL = blnSet
        End Set
    End Property

    Public Property StrHostUsername() As String
        Get
            Return mstrHostUsername
        End Get
        Set(ByVal strSet As String)
            mstrHostUsername = strSet
        End Set
    End Property
    Public Property StrHostPassword() As String
        Get
            Return mstrHostPassword
        End Get
        Set(ByVal strSet As String)
            mstrHostPassword = strSet
        End Set
    End Property
    Public Property StrAppName() As String
        Get
            Return mstrAppName
        End Get
        Set(ByVal strSet As String)
            mstrAppName = strSet
        End Set
    End Property

    ''' <summary>
    ''' The export folder is used by StrTestPathFile. StrRCVDataPathFile uses its field directly.
    ''' </summary>
    Public Property StrLocalExportPath() As String
        Get
            Return mstrLocalExportPath
        End Get
        Set(ByVal strSet As String)
            mstrLocalExportPath = strSet
        End Set
    End Property
    ''' <summary>
    ''' The import folder is used by the item, class, customer, scan, price and alternate price
    ''' paths. StrDBPathFile uses its field directly.
    ''' </summary>
    Public Property StrLocalImportPath() As String
        Get
            Return mstrLocalImportPath
        End Get
        Set(ByVal strSet As String)
            mstrLocalImportPath = strSet
        End Set
    End Property
    Public Property StrLocalSavePath() As String
        Get
            Return mstrLocalSavePath
        End Get
        Set(ByVal strSet As String)
            mstrLocalSavePath = strSet
        End Set
    End Property
    Public Property StrLocalTempPath() As String
        Get
            Return mstrLocalTempPath
        End Get
        Set(ByVal strSet As String)
            mstrLocalTempPath = strSet
        End Set
    End Property
    '   Item
    Public Property StrImportItemFile() As String
        Get
            Return mstrImportItemFile
        End Get
        Set(ByVal strSet As String)
            mstrImportItemFile = strSet
        End Set
    End Property
    Public Property StrImportItemFileExt() As String
        Get
            ' Reads BlnJSONFiles on every call, so switching that flag changes StrItemFile and
            ' StrItemPathFile at once.
            If BlnJSONFiles Then
                Return ".JS"
            Else
                Return ".DAT"
            End If
        End Get
        Set(ByVal strSet As String)
            If BlnJSONFiles Then
                mstrImportItemFileExt = strSet
            Else
                mstrImportItemFileExt = strSet
            End If
        End Set
    End Property
    Public ReadOnly Property StrItemFile() As String
        Get
            Return StrImportItemFile + StrImportItemFileExt
        End Get
    End Property
    '   Class
    Public Property StrImportClassFile() As String
        Get
            Return mstrImportClassFile
        End Get
        Set(ByVal strSet As String)
            mstrImportClassFile = strSet
        End Set
    End Property
    Public Property StrImportClassFileExt() As String
        Get
            ' Same rule as the item extension. It drives StrClassFile and StrClassPathFile.
            If BlnJSONFiles Then
                Return ".JS"
            Else
                Return ".DAT"
            End If
        End Get
        Set(ByVal strSet As String)
            If BlnJSONFiles Then
                mstrImportClassFileExt = strSet
            Else
                mstrImportClassFileExt = strSet
            End If
        End Set
    End Property
    Public ReadOnly Property StrClassFile() As String
        Get
            Return StrImportClassFile + StrImportClassFileExt
        End Get
    End Property
    '   Customer
    Public Property StrImportCustFile() As String
        Get
            Return mstrImportCustFile
        End Get
        Set(ByVal strSet As String)
            mstrImportCustFile = strSet
        End Set
    End Property
    Public Property StrImportCustFileExt() As String
        Get
            ' Reads the field mblnJSONFiles directly; it holds the same value that BlnJSONFiles
            ' returns.
            If mblnJSONFiles Then
                Return ".JS"
            Else
                Return ".DAT"
            End If
        End Get
        Set(ByVal strSet As String)
            If mblnJSONFiles Then
                mstrImportCustFileExt = strSet
            Else
                mstrImportCustFileExt = strSet
            End If
        End Set
    End Property
    Public ReadOnly Property StrCustFile() As String
        Get
            Return StrImportCustFile + StrImportCustFileExt
        End Get
    End Property
    '   Scan
    Public Property StrImportScanFile() As String
        Get
            Return mstrImportScanFile
        End Get
        Set(ByVal strSet As String)
            mstrImportScanFile = strSet
        End Set
    End Property
    Public Property StrImportScanFileExt() As String
        Get
            ' Same rule as the item extension. It drives StrScanFile and StrScanPathFile.
            If BlnJSONFiles Then
                Return ".JS"
            Else
                Return ".DAT"
            End If
        End Get
        Set(ByVal strSet As String)
            If BlnJSONFiles Then
                mstrImportScanFileExt = strSet
            Else
                mstrImportScanFileExt = strSet
            End If
        End Set
    End Property
    Public ReadOnly Property StrScanFile() As String
        Get
            Return StrImportScanFile + StrImportScanFileExt
        End Get
    End Property


    Public ReadOnly Property StrDistributorName As String
        Get
            Return mstrDistributorName
        End Get
    End Property

    Public Property BlnZipCALRODORFiles As Boolean
        Get
            Return mblnZipCALRODORFiles
        End Get
        Set(value As Boolean)
            mblnZipCALRODORFiles = value
        End Set
    End Property

    Public Property BlnZipDOFiles As Boolean
        Get
            Return mblnZipDOFiles
        End Get
        Set(value As Boolean)
            mblnZipDOFiles = value
        End Set
    End Property

    ''' <summary>
    ''' This flag picks the extension of the item, class, customer and scan import files.
    ''' RestoreDefaultSettings sets it back to False.
    ''' </summary>
    Public Property BlnJSONFiles As Boolean
        Get
            Return mblnJSONFiles
        End Get
        Set(value As Boolean)
            mblnJSONFiles = value
        End Set
    End Property

#End Region

End Class
