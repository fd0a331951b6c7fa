Partial Public Class ClsDEPSettings

    ''' <summary>
    ''' Builds the "[Host Settings]" section of the INI text as CRLF-separated "key^value" lines,
    ''' closed by a line holding a single space. Several keys differ from the registry names
    ''' SaveHostSettings uses: "EventLog" holds the write-to-log flag, "AutoCnn" the connection test
    ''' flag and "FTP" the host site. The two stores therefore cannot share one key list. Booleans
    ''' appear as "True" or "False". Returns an empty string and sets mstrError on failure.
    ''' </summary>
    Private Function CreateINIHostRecord() As String
        Try
            Dim strIniHost As String

            ' The scan file fields go out under "UPCFile" and "UPCFileExt", the same naming as the
            ' registry keys. The export path comes before the import path here, the reverse of the
            ' registry order.
            strIniHost = "[Host Settings]" & vbCrLf & _
                "NewVersion^" & mblnNewVersion & vbCrLf & _
                "EventLog^" & mblnWriteToLog & vbCrLf & _
                "AutoCnn^" & mblnTestCnnOnStart & vbCrLf & _
                "FTP^" & mstrHostFTPSite & vbCrLf & _
                "UseInternal^" & mblnHostUseInternal & vbCrLf & _
                "FTPI^" & mstrHostFTPSiteI & vbCrLf & _
                "FTPPort^" & mstrHostFTPPort & vbCrLf & _
                "HostCnnTimeout^" & mstrHostCnnTimeout & vbCrLf & _
                "CALRODORFolder^" & mstrHostCALRODORFolder & vbCrLf & _
                "Username^" & mstrHostUsername & vbCrLf & _
                "Password^" & mstrHostPassword & vbCrLf & _
                "Passive^" & mblnHostUsePassive & vbCrLf & _
                "Binary^" & mblnHostUseBinary & vbCrLf & _
                "KeepAlive^" & mblnHostKeepAlive & vbCrLf & _
                "EnableSSL^" & mblnHostEnableSSL & vbCrLf & _
                "AppName^" & mstrAppName & vbCrLf & _
                "LocalExportPath^" & mstrLocalExportPath & vbCrLf & _
                "LocalImportPath^" & mstrLocalImportPath & vbCrLf & _
                "LocalSavePath^" & mstrLocalSavePath & vbCrLf & _
                "CustFile^" & mstrImportCustFile & vbCrLf & _
                "CustFileExt^" & mstrImportCustFileExt & vbCrLf & _
                "ItemFile^" & mstrImportItemFile & vbCrLf & _
                "ItemFileExt^" & mstrImportItemFileExt & vbCrLf & _
                "UPCFile^" & mstrImportScanFile & vbCrLf & _
                "UPCFileExt^" & mstrImportScanFileExt & vbCrLf & _
                "ZipCALRODORFiles^" & mblnZipCALRODORFiles & vbCrLf & _
                "ZipDOFiles^" & mblnZipDOFiles & vbCrLf & _
                "JSONFiles^" & mblnJSONFiles & vbCrLf & _
                " " & vbCrLf '2.22.17
            Return strIniHost

        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the "[Collection Device Settings]" section with the port and the scan type in the
    ''' same key^value layout. Both values are read through ObjSettings rather than this instance's
    ''' fields, so the text reflects that object even when called on another instance. ScanType is
    ''' written as its decimal number.
    ''' </summary>
    Private Function CreateINIDeviceRecord() As String
        Try
            Dim strIniDevice As String

            strIniDevice = "[Collection Device Settings]" & vbCrLf & _
                "Port^" & ObjSettings.StrColDevPort & vbCrLf & _
                "ScanType^" & ObjSettings.IntScanType & vbCrLf & _
                " " & vbCrLf 'Changed IntScanType

            Return strIniDevice

        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the "[Mode Settings]" section from this instance's mode, customer, salesman, workflow
    ''' and device fields. The Mode line takes mstrMode as last cached by StrMode, and ModeIndex
    ''' takes the raw text in mintModeIndex, so the two disagree if the index changed without a
    ''' later StrMode read. The RCV code is written under "SeqNo". DeviceCode and DeviceIndex are
    ''' written separately and match only when the code was set through IntDeviceIndex.
    ''' </summary>
    Private Function CreateINIModeRecord() As String
        Try
            Dim strIniMode As String

            strIniMode = "[Mode Settings]" & vbCrLf & _
                         "Mode^" & mstrMode & vbCrLf & _
                "ModeIndex^" & mintModeIndex & vbCrLf & _
                "CustNo^" & mstrCustNo & vbCrLf & _
                "SlsmnNo^" & mstrSlsmnNo & vbCrLf & _
                "Credits^" & mblnAllowCR & vbCrLf & _
                "DefaultCreditsToUM1^" & mblnDefaultCreditsToUM1 & vbCrLf & _
                "Labels^" & mblnAllowLabels & vbCrLf & _
                "AutoLabels^" & mblnAllowAutoLabels & vbCrLf & _
                "Prebooks^" & mblnAllowPrebooks & vbCrLf & _
                "Price^" & mblnAllowPriceChg & vbCrLf & _
                "Routes^" & mblnAllowRoutes & vbCrLf & _
                "POs^" & mblnAllowPOs & vbCrLf & _
                "RetailInv^" & mblnAllowRetailInv & vbCrLf & _
                "DeviceCode^" & mstrDeviceCode & vbCrLf & _
                "DeviceIndex^" & mintDeviceIndex & vbCrLf & _
                "SeqNo^" & mstrRCVCode & vbCrLf & _
                "DisplayTicker^" & mblnDisplayTicker & vbCrLf & _
                "LabelPrinting^" & mblnLabelPrinting & vbCrLf & _
                "LabelExpires^" & mstrLabelExpires & vbCrLf & _
                " " & vbCrLf

            Return strIniMode

        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function

#Region "Library"
    ''' <summary>
    ''' The three document and file pairs are plain stored text. LoadLibrarySettings and
    ''' SaveLibrarySettings move them to and from the registry under the names held in the
    ''' mstrRegNmLib fields.
    ''' </summary>
    Public Property StrLibDoc1() As String
        Get
            Return mstrLibDoc1
        End Get
        Set(ByVal value As String)
            mstrLibDoc1 = value
        End Set
    End Property
    Public Property StrLibFile1() As String
        Get
            Return mstrLibFile1
        End Get
        Set(ByVal value As String)
            mstrLibFile1 = value
        End Set
    End Property
    Public Property StrLibDoc2() As String
        Get
            Return mstrLibDoc2
        End Get
        Set(ByVal value As String)
            mstrLibDoc2 = value
        End Set
    End Property
    Public Property StrLibFile2() As String
        Get
            Return mstrLibFile2
        End Get
        Set(ByVal value As String)
            mstrLibFile2 = value
        End Set
    End Property
    Public Property StrLibDoc3() As String
        Get
            Return mstrLibDoc3
        End Get
        Set(ByVal value As String)
            mstrLibDoc3 = value
        End Set
    End Property
    Public Property StrLibFile3() As String
        Get
            Return mstrLibFile3
        End Get
        Set(ByVal value As String)
            mstrLibFile3 = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the three document and file pairs in order under the same rules as LoadHostSettings.
    ''' An empty read keeps the field, and a missing value is written back from the field. The first
    ''' failure stops the rest and returns False with mstrError. The value names are passed by
    ''' reference, but LoadRegistryValue only reads them.
    ''' </summary>
    Public Function LoadLibrarySettings() As Boolean
        Try
            Dim strValue As String = ""

            mstrMessage = ""
            If LoadRegistryValue(mstrRegNmLibDoc1, strValue, mstrLibDoc1, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrLibDoc1 = strValue

            If LoadRegistryValue(mstrRegNmLibFile1, strValue, mstrLibFile1, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrLibFile1 = strValue

            If LoadRegistryValue(mstrRegNmLibDoc2, strValue, mstrLibDoc2, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrLibDoc2 = strValue

            If LoadRegistryValue(mstrRegNmLibFile2, strValue, mstrLibFile2, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrLibFile2 = strValue

            If LoadRegistryValue(mstrRegNmLibDoc3, strValue, mstrLibDoc3, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrLibDoc3 = strValue

            If LoadRegistryValue(mstrRegNmLibFile3, strValue, mstrLibFile3, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrLibFile3 = strValue

            mstrMessage = "Settings loaded."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the six library fields in the order the load reads them. A failure stops the sequence
    ''' and leaves earlier values already stored; success sets "Library settings saved."
    ''' </summary>
    Public Function SaveLibrarySettings() As Boolean
        Try
            mstrMessage = ""
            If SetRegistryValueWithEncryption(mstrRegNmLibDoc1, mstrLibDoc1, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption(mstrRegNmLibFile1, mstrLibFile1, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption(mstrRegNmLibDoc2, mstrLibDoc2, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption(mstrRegNmLibFile2, mstrLibFile2, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption(mstrRegNmLibDoc3, mstrLibDoc3, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption(mstrRegNmLibFile3, mstrLibFile3, mstrError) = False Then _
                Throw New Exception(mstrError)

            mstrMessage = "Library settings saved."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region "Keying Info"
    ''' <summary>
    ''' These three paths have no setter, so they change only from inside the class.
    ''' </summary>
    Public ReadOnly Property StrPathFileLoadText() As String
        Get
            Return mstrPathFileLoadText
        End Get
    End Property
    Public ReadOnly Property StrPathFileLoadCSV() As String
        Get
            Return mstrPathFileLoadCSV
        End Get
    End Property
    Public ReadOnly Property StrPathFileLoadOPL9728CSV() As String
        Get
            Return mstrPathFileLoadOPL9728CSV
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other keying paths, this one can be set. The collection device load and save
    ''' persist it under "CS3070PathFile".
    ''' </summary>
    Public Property StrPathFileLoadCS3070() As String
        Get
            Return mstrPathFileLoadCS3070
        End Get
        Set(ByVal value As String)
            mstrPathFileLoadCS3070 = value
        End Set
    End Property
    ''' <summary>
    ''' Persisted with the collection device settings under "MultItemAdd".
    ''' </summary>
    Public Property StrMultItemAdd() As String
        Get
            Return mstrMultItemAdd
        End Get
        Set(ByVal value As String)
            mstrMultItemAdd = value
        End Set
    End Property
    Public Property StrRedDot() As String
        Get
            Return mstrRedDot
        End Get
        Set(ByVal value As String)
            mstrRedDot = value
        End Set
    End Property
    Public Property StrGreenDot() As String
        Get
            Return mstrGreenDot
        End Get
        Set(ByVal value As String)
            mstrGreenDot = value
        End Set
    End Property
    Public Property BlnSuperAdmin() As Boolean 'Used for Debug. 2.16.17
        Get
            Return mblnSuperAdmin
        End Get
        Set(ByVal value As Boolean)
            mblnSuperAdmin = value
        End Set
    End Property
    Public Property BlnAdminMode() As Boolean 'Used for Debug. 2.16.17
        Get
            Return mblnAdminMode
        End Get
        Set(ByVal value As Boolean)
            mblnAdminMode = value
        End Set
    End Property

    ''' <summary>
    ''' Saves every settings group in a fixed order: host, collection device, mode, library, then
    ''' the last order number. The first group that fails stops the rest, leaving earlier groups
    ''' saved and later ones unwritten. Host and mode go through ObjSettings while the others use
    ''' this instance, and every failure message is taken from this instance's mstrError.
    ''' </summary>
    Public Function SaveSettings() As Boolean
        Try
            mstrMessage = ""

            If ObjSettings.SaveHostSettings = False Then _
                Throw New Exception(mstrError)

            If SaveCollectionDeviceSettings() = False Then _
                Throw New Exception(mstrError)

            If ObjSettings.SaveModeSettings = False Then _
                Throw New Exception(mstrError)

            If SaveLibrarySettings() = False Then _
                Throw New Exception(mstrError)

            If SaveDACordSettings() = False Then _
                Throw New Exception(mstrError)

            mstrMessage = "Settings saved."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region "Collection Device Settings"
    Public Property StrColDevPort() As String
        Get
            Return mstrColDevPort
        End Get
        Set(ByVal value As String)
            mstrColDevPort = value
        End Set
    End Property
    ''' <summary>
    ''' Held as an integer here but stored as text in the registry. LoadCollectionDeviceSettings
    ''' converts it back with CInt.
    ''' </summary>
    Public Property IntScanType() As Integer
        Get
            Return mintScanType
        End Get
        Set(ByVal value As Integer)
            mintScanType = value
        End Set
    End Property

    ''' <summary>
    ''' Kept outside the encoded store, through VB's SaveSetting and GetSetting under a fixed
    ''' application and section name, as plain "True" or "False" text. Every read goes to the
    ''' registry and defaults to True when nothing is stored. A read throws if CBool cannot convert
    ''' the stored text.
    ''' </summary>
    Public Property BlnCDREAN8enabled() As Boolean
        Get
            Return CBool(GetSetting("ZALVERIA", "ScanSettings", "CDREAN8enabled", CStr(True)))
        End Get
        Set(ByVal value As Boolean)
            SaveSetting("ZALVERIA", "ScanSettings", "CDREAN8enabled", CStr(value))
        End Set
    End Property
    ''' <summary>
    ''' Same storage as BlnCDREAN8enabled, but it defaults to False when nothing is stored.
    ''' </summary>
    Public Property BlnAddItemsNotInFile() As Boolean '2.21.17
        Get
            Return CBool(GetSetting("ZALVERIA", "ScanSettings", "AddItemsNotInFile", CStr(False)))
        End Get
        Set(ByVal value As Boolean)
            SaveSetting("ZALVERIA", "ScanSettings", "AddItemsNotInFile", CStr(value))
        End Set
    End Property

    ''' <summary>
    ''' Reads the port, scan type, CS3070 path and multi-item text in that order, with the same
    ''' keep-on-empty rule as the other loaders. A stored scan type that CInt cannot convert throws,
    ''' returns False and leaves the two later keys unread.
    ''' </summary>
    Public Function LoadCollectionDeviceSettings() As Boolean
        Try
            Dim strValue As String = ""

            mstrMessage = ""
            If LoadRegistryValue("ColDevPort", strValue, mstrColDevPort, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrColDevPort = strValue

            If LoadRegistryValue("ScanType", strValue, mintScanType, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mintScanType = CInt(strValue)

            If LoadRegistryValue("CS3070PathFile", strValue, mstrPathFileLoadCS3070, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrPathFileLoadCS3070 = strValue

            If LoadRegistryValue("MultItemAdd", strValue, mstrMultItemAdd, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mstrMultItemAdd = strValue

            mstrMessage = "Settings loaded."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the same four keys in the same order. ScanType is encoded from its decimal text, so
    ''' 12 is stored as "RT".
    ''' </summary>
    Public Function SaveCollectionDeviceSettings() As Boolean
        Try
            mstrMessage = ""
            If SetRegistryValueWithEncryption("ColDevPort", mstrColDevPort, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption("ScanType", mintScanType, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption("CS3070PathFile", mstrPathFileLoadCS3070, mstrError) = False Then _
                Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption("MultItemAdd", mstrMultItemAdd, mstrError) = False Then _
                Throw New Exception(mstrError)

            mstrMessage = "Settings saved."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Forms Print Settings"
    Public Property StrSheets() As String
        Get
            Return mstrSheets
        End Get
        Set(ByVal value As String)
            mstrSheets = value
        End Set
    End Property
    Public Property StrVersions() As String
        Get
            Return mstrVersions
        End Get
        Set(ByVal value As String)
            mstrVersions = value
        End Set
    End Property
#End Region

#Region "Load or Save Look-Up Name"
    ''' <summary>
    ''' The getter loads lazily: while the number is zero or below, it calls LoadDACordSettings and
    ''' falls back to 111111 if the load fails or still leaves zero or below. The fallback is kept
    ''' in the field but not written to the registry. Because the getter may load, reading it can
    ''' change mstrMessage and mstrError. The setter accepts any value, and 0 makes the next read
    ''' load again.
    ''' </summary>
    Public Property IntLastOrderNumber() As Integer
        Get
            If mintLastOrderNumber <= 0 Then
                ' OrElse skips the second test when the load fails. When the load succeeds, it
                ' checks the value just read.
                If LoadDACordSettings() = False OrElse mintLastOrderNumber <= 0 Then
                    mintLastOrderNumber = 111111 'Assign a violet number.
                End If
            End If

            Return mintLastOrderNumber
        End Get
        Set(ByVal value As Integer)
            mintLastOrderNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Reads "LastOrderNumber" into mintLastOrderNumber and keeps the current value when nothing is
    ''' stored. Stored text that CInt cannot convert throws and returns False with mstrError, which
    ''' sends IntLastOrderNumber to its fallback.
    ''' </summary>
    Public Function LoadDACordSettings() As Boolean
        Dim strValue As String = ""

        Try
            mstrMessage = ""

            If LoadRegistryValue("LastOrderNumber", strValue, mintLastOrderNumber, mstrError) = False Then _
                Throw New Exception(mstrError)
            If strValue <> "" Then mintLastOrderNumber = CInt(strValue)

            mstrMessage = "Settings loaded."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores mintLastOrderNumber as it stands, so after the getter's fallback it writes 111111.
    ''' </summary>
    Public Function SaveDACordSettings() As Boolean
        Try
            mstrMessage = ""
            If SetRegistryValueWithEncryption("LastOrderNumber", mintLastOrderNumber, mstrError) = False Then _
                Throw New Exception(mstrError)

            mstrMessage = "Settings saved."
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region "Encrypt Registry"
    ''' <summary>
    ''' Reads one setting and returns its decoded text in pstrVD. The value name and the default are
    ''' encoded with RegistryEncrypt, and the data is read from the key named by gstrHKEY. When the
    ''' key or value is missing, or the value is empty, the encoded default is written under the
    ''' encoded name so the next read finds it. Any exception returns False, with
    ''' "LoadRegistryValue: " and the reason in pstrError.
    ''' </summary>
    Public Function LoadRegistryValue(ByRef pstrVN As String, _
                                      ByRef pstrVD As String, _
                                      ByRef pstrDD As String, _
                                      ByRef pstrError As String) As Boolean
        Dim strError As String = ""

        Try
            'Encrypt any value name.
            Dim strValueName As String
            Dim strValueData As String
            Dim strDefaultData As String
            ' Example: "LastOrderNumber" is looked up as "DzerHwvbwGthxbw", so a stored value is
            ' found only when its name was encoded the same way on save.
            strValueName = RegistryEncrypt(pstrVN)
            strValueData = RegistryEncrypt(pstrVD)
            strDefaultData = RegistryEncrypt(pstrDD)
            ' Registry.GetValue returns Nothing when the key does not exist, and the supplied ""
            ' when the key exists but the value does not. CStr keeps Nothing as Nothing, and the
            ' branches below handle both cases.
            strValueData = CStr(Microsoft.Win32.Registry.GetValue(gstrHKEY, strValueName, ""))
            ' pstrVD is set from the raw read before the missing-value checks, so the caller
            ' receives the decoded stored text, not the default written below.
            pstrVD = RegistryDecrypt(strValueData)
            If strValueData Is Nothing Then
                ' The name and default are already encoded, so the plain SetRegistryValue is used
                ' to avoid encoding them twice.
                If SetRegistryValue(strValueName, strDefaultData, strError) = False Then _
                    Throw New Exception(strError)
                'Return New registry value.
                strValueData = strDefaultData
            ElseIf strValueData = "" Then
                'Set and read again.
                If SetRegistryValue(strValueName, strDefaultData, strError) = False Then _
                    Throw New Exception(strError)
                'Return New registry value.
                strValueData = strDefaultData
            Else
                strDefaultData = strValueData
            End If

            Return True

        Catch ex As Exception
            strError = "LoadRegistryValue: " & ex.Message
            pstrError = strError
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes pstrVD under pstrVN exactly as given, with no encoding, so callers must pass a name
    ''' and data that are already encoded. Registry.SetValue creates the key when it does not exist.
    ''' On failure it returns False, with "SetRegistryValue: " and the reason in pstrError.
    ''' </summary>
    Public Function SetRegistryValue(ByRef pstrVN As String, _
                                     ByRef pstrVD As String, _
                                     ByRef pstrError As String) As Boolean
        Dim strError As String = ""

        Try
            Microsoft.Win32.Registry.SetValue(gstrHKEY, pstrVN, pstrVD)

            Return True

        Catch ex As Exception
            strError = "SetRegistryValue: " & ex.Message
            pstrError = strError
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Encodes both the name and the data, then writes them. Example: the WriteToLog flag set to
    ''' True is stored under "BwsrbXkDkm" with the data "Xwtb". Its error prefix is also
    ''' "SetRegistryValue: ", so the message text alone does not show which of the two writers
    ''' failed.
    ''' </summary>
    Public Function SetRegistryValueWithEncryption(ByRef pstrVN As String, _
                                                   ByRef pstrVD As String, _
                                                   ByRef pstrError As String) As Boolean
        Dim strError As String = ""

        Try
            'Encrypt any value name.
            Dim strValueName As String
            Dim strValueData As String
            strValueName = RegistryEncrypt(pstrVN)
            strValueData = RegistryEncrypt(pstrVD)
            Microsoft.Win32.Registry.SetValue(gstrHKEY, strValueName, strValueData)

            Return True

        Catch ex As Exception
            strError = "SetRegistryValue: " & ex.Message
            pstrError = strError
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes an Object so Booleans and Integers can be passed; CStr turns them into text first,
    ''' True into "True" and 12 into "12". If encoding throws, the input is returned unchanged and
    ''' mstrError holds the reason.
    ''' </summary>
    Private Function RegistryEncrypt(ByVal pstrValueName As Object) As String
        Try
            Dim strValue As String = CStr(pstrValueName)
            RegistryEncrypt = EncryptNumbers(CStr(pstrValueName))

        Catch ex As Exception
            mstrError = ex.Message
            RegistryEncrypt = pstrValueName
        End Try
    End Function

    ''' <summary>
    ''' Counterpart used on reads. On failure it returns the input unchanged and records the reason
    ''' in mstrError.
    ''' </summary>
    Private Function RegistryDecrypt(ByVal pstrValueName As Object) As String
        Dim strValue As String

        Try
            strValue = CStr(pstrValueName)
            RegistryDecrypt = DecryptNumbers(CStr(pstrValueName))

        Catch ex As Exception
            mstrError = ex.Message
            RegistryDecrypt = pstrValueName
        End Try
    End Function

    ''' <summary>
    ''' Substitutes each character through the fixed table below in a single pass, so the output is
    ''' as long as the input. No replaced character is looked up again: "A" becomes "1", and that
    ''' "1" is not turned into "R". Example: "C:\Data 1" becomes "3^%4zrzWR". Nothing is treated as
    ''' empty text and gives "".
    ''' </summary>
    Private Function EncryptNumbers(ByVal pstr As String) As String
        'Finally, create the encoder and return the results.
        Dim strFinal As String = ""

        Try
            'Take the important numbers and convert them to other symbols.
            If IsNothing(pstr) = True Then pstr = ""
            Dim achrArray1() As Char = CStr(pstr).ToCharArray()
            For Each chrTest As Char In achrArray1
                Select Case chrTest
                    Case "A"c
                        strFinal = strFinal & "1"
                    Case "B"c
                        strFinal = strFinal & "2"
                    Case "C"c
                        strFinal = strFinal & "3"
                    Case "D"c
                        strFinal = strFinal & "4"
                    Case "E"c
                        strFinal = strFinal & "5"
                    Case "F"c
                        strFinal = strFinal & "6"
                    Case "G"c
                        strFinal = strFinal & "7"
                    Case "H"c
                        strFinal = strFinal & "8"
                    Case "I"c
                        strFinal = strFinal & "9"
                    Case "J"c
                        strFinal = strFinal & "A"
                    Case "K"c
                        strFinal = strFinal & "S"
                    Case "L"c
                        strFinal = strFinal & "D"
                    Case "M"c
                        strFinal = strFinal & "F"
                    Case "N"c
                        strFinal = strFinal & "G"
                    Case "O"c
                        strFinal = strFinal & "H"
                    Case "P"c
                        strFinal = strFinal & "J"
                    Case "Q"c
                        strFinal = strFinal & "K"
                    Case "R"c
                        strFinal = strFinal & "L"
                    Case "S"c
                        strFinal = strFinal & "Z"
                    Case "T"c
                        strFinal = strFinal & "X"
                    Case "U"c
                        strFinal = strFinal & "C"
                    Case "V"c
                        strFinal = strFinal & "V"
                    Case "W"c
                        strFinal = strFinal & "B"
                    Case "X"c
                        strFinal = strFinal & "N"
                    Case "Y"c
                        strFinal = strFinal & "M"
                    Case "Z"c
                        strFinal = strFinal & "Q"
                    Case "a"c
                        strFinal = strFinal & "z"
                    Case "b"c
                        strFinal = strFinal & "x"
                    Case "c"c
                        strFinal = strFinal & "c"
                    Case "d"c
                        strFinal = strFinal & "v"
                    Case "e"c
                        strFinal = strFinal & "b"
                    Case "f"c
                        strFinal = strFinal & "n"
                    Case "g"c
                        strFinal = strFinal & "m"
                    Case "h"c
                        strFinal = strFinal & "a"
                    Case "i"c
                        strFinal = strFinal & "s"
                    Case "j"c
                        strFinal = strFinal & "d"
                    Case "k"c
                        strFinal = strFinal & "f"
                    Case "l"c
                        strFinal = strFinal & "g"
                    Case "m"c
                        strFinal = strFinal & "h"
                    Case "n"c
                        strFinal = strFinal & "j"
                    Case "o"c
                        strFinal = strFinal & "k"
                    Case "p"c
                        strFinal = strFinal & "l"
                    Case "q"c
                        strFinal = strFinal & "q"
                    Case "r"c
                        strFinal = strFinal & "w"
                    Case "s"c
                        strFinal = strFinal & "e"
                    Case "t"c
                        strFinal = strFinal & "r"
                    Case "u"c
                        strFinal = strFinal & "t"
                    Case "v"c
                        strFinal = strFinal & "y"
                    Case "w"c
                        strFinal = strFinal & "u"
                    Case "x"c
                        strFinal = strFinal & "i"
                    Case "y"c
                        strFinal = strFinal & "o"
                    Case "z"c
                        strFinal = strFinal & "p"
                    Case " "c
                        strFinal = strFinal & "W"
                    Case "."c
                        strFinal = strFinal & "E"
                    Case "1"c
                        strFinal = strFinal & "R"
                    Case "2"c
                        strFinal = strFinal & "T"
                    Case "3"c
                        strFinal = strFinal & "Y"
                    Case "4"c
                        strFinal = strFinal & "U"
                    Case "5"c
                        strFinal = strFinal & "I"
                    Case "6"c
                        strFinal = strFinal & "O"
                    Case "7"c
                        strFinal = strFinal & "P"
                    Case "8"c
                        strFinal = strFinal & "!"
                    Case "9"c
                        strFinal = strFinal & "@"
                    Case "0"c
                        strFinal = strFinal & "#"
                    Case "/"c
                        strFinal = strFinal & "$"
                    Case "\"c
                        strFinal = strFinal & "%"
                    Case ":"c
                        strFinal = strFinal & "^"
                    Case "!"c
                        strFinal = strFinal & "["
                    Case "@"c
                        strFinal = strFinal & "]"
                    Case "#"c
                        strFinal = strFinal & "{"
                    Case "$"c
                        strFinal = strFinal & "}"
                    Case "%"c
                        strFinal = strFinal & "|"
                    Case "^"c
                        strFinal = strFinal & ";"
                    ' Characters without a case, such as "-", "_" or any non-ASCII letter, are
                    ' copied unchanged. "V", "c" and "q" also come out unchanged, because their
                    ' cases map them to themselves.
                    Case Else
                        strFinal = strFinal & chrTest
                End Select
            Next     'End this loop.

            Return strFinal

        Catch ex As Exception
            mstrError = ex.Message
            ' On an exception the input text is returned as it came in, with the reason in
            ' mstrError.
            Return pstr
        End Try
    End Function
#End Region

End Class
