Imports NorleNo.modDEPGlobals

Partial Public Class ClsDEPSettings

#Region "Private Variables"

    'Host Variables

    'Setup Variables

    'Workflow Options

#End Region

#Region "Host Settings"

    ''' <summary>
    ''' Reads each host, path, file name and export option from the registry through
    ''' LoadRegistryValue, in a fixed key order. It returns True with mstrMessage set to "Settings
    ''' loaded.", or False with the reason in mstrError. Each field is passed in as the default, so
    ''' a key that is missing or empty is written back from the field's current value, and the field
    ''' stays unchanged. Boolean fields cross the ByRef String parameter as "True" or "False" text.
    ''' Besides the fields, it always updates gstrAppName, and it updates gstrDistributorName only
    ''' when a name is stored.
    ''' </summary>
    Public Function LoadHostSettings() As Boolean
        Try
            ' One buffer serves every key. Each LoadRegistryValue call overwrites it before the
            ' following test reads it, so no text from the previous key carries over.
            Dim strSetting As String = ""

            ' Cleared first, so after a failure mstrMessage is empty rather than still showing an
            ' earlier success.
            mstrMessage = ""

            ' An empty read keeps the field's current value, so defaults set before this call
            ' survive a missing key. The first failed read stops the rest, and keys already read
            ' keep their new values.
            If LoadRegistryValue("NewVersion", strSetting, mblnNewVersion, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnNewVersion = ConvertBoolean(strSetting)

            If LoadRegistryValue("WriteToLog", strSetting, mblnWriteToLog, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnWriteToLog = ConvertBoolean(strSetting)

            If LoadRegistryValue("TestCnnOnStart", strSetting, mblnTestCnnOnStart, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnTestCnnOnStart = ConvertBoolean(strSetting)

            If LoadRegistryValue("HostFTPSite", strSetting, mstrHostFTPSite, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostFTPSite = strSetting

            ' The key is "UseInternal", not "HostUseInternal". Keep it matched with
            ' SaveHostSettings.
            If LoadRegistryValue("UseInternal", strSetting, mblnHostUseInternal, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnHostUseInternal = ConvertBoolean(strSetting)

            If LoadRegistryValue("HostFTPSiteI", strSetting, mstrHostFTPSiteI, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostFTPSiteI = strSetting

            If LoadRegistryValue("HostFTPPort", strSetting, mstrHostFTPPort, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostFTPPort = strSetting

            If LoadRegistryValue("HostCnnTimeout", strSetting, mstrHostCnnTimeout, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostCnnTimeout = strSetting

            If LoadRegistryValue("HostCALRODORFolder", strSetting, mstrHostCALRODORFolder, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostCALRODORFolder = strSetting

            If LoadRegistryValue("HostUsername", strSetting, mstrHostUsername, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostUsername = strSetting

            If LoadRegistryValue("HostPassword", strSetting, mstrHostPassword, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrHostPassword = strSetting

            If LoadRegistryValue("HostUsePassive", strSetting, mblnHostUsePassive, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnHostUsePassive = ConvertBoolean(strSetting)

            If LoadRegistryValue("HostUseBinary", strSetting, mblnHostUseBinary, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnHostUseBinary = ConvertBoolean(strSetting)

            If LoadRegistryValue("HostKeepAlive", strSetting, mblnHostKeepAlive, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnHostKeepAlive = ConvertBoolean(strSetting)

            If LoadRegistryValue("HostEnableSSL", strSetting, mblnHostEnableSSL, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnHostEnableSSL = ConvertBoolean(strSetting)

            If LoadRegistryValue("AppName", strSetting, mstrAppName, mstrError) = False Then Throw New Exception(mstrError)
            ' The global name follows the stored name, or the default when none is stored.
            If strSetting <> "" Then
                mstrAppName = strSetting
            Else
                mstrAppName = "CALRODOR Express"
            End If
            gstrAppName = mstrAppName

            If LoadRegistryValue("LocalImportPath", strSetting, mstrLocalImportPath, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrLocalImportPath = strSetting

            If LoadRegistryValue("LocalExportPath", strSetting, mstrLocalExportPath, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrLocalExportPath = strSetting

            If LoadRegistryValue("LocalSavePath", strSetting, mstrLocalSavePath, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrLocalSavePath = strSetting

            If LoadRegistryValue("ImportItemFile", strSetting, mstrImportItemFile, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrImportItemFile = strSetting

            If LoadRegistryValue("ImportItemFileExt", strSetting, mstrImportItemFileExt, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrImportItemFileExt = strSetting

            If LoadRegistryValue("ImportCustFile", strSetting, mstrImportCustFile, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrImportCustFile = strSetting

            If LoadRegistryValue("ImportCustFileExt", strSetting, mstrImportCustFileExt, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrImportCustFileExt = strSetting

            ' The scan file fields use the "ImportUPCFile" keys. SaveHostSettings writes the same
            ' names, so renaming one side loses the stored value.
            If LoadRegistryValue("ImportUPCFile", strSetting, mstrImportScanFile, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrImportScanFile = strSetting

            If LoadRegistryValue("ImportUPCFileExt", strSetting, mstrImportScanFileExt, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mstrImportScanFileExt = strSetting

            If LoadRegistryValue("DistributorName", strSetting, mstrDistributorName, mstrError) = False Then Throw New Exception(mstrError)
            ' The global distributor name changes only when the registry holds a value.
            If strSetting <> "" Then
                mstrDistributorName = strSetting
                ' When no name is stored, the global keeps whatever it held before. gstrAppName
                ' works differently: it is reassigned on every successful pass.
                gstrDistributorName = mstrDistributorName
            End If

            If LoadRegistryValue("ZipCALRODORFiles", strSetting, mblnZipCALRODORFiles, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnZipCALRODORFiles = ConvertBoolean(strSetting)

            If LoadRegistryValue("ZipDOFiles", strSetting, mblnZipDOFiles, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnZipDOFiles = ConvertBoolean(strSetting)

            If LoadRegistryValue("JSONFiles", strSetting, mblnJSONFiles, mstrError) = False Then Throw New Exception(mstrError)
            If strSetting <> "" Then mblnJSONFiles = ConvertBoolean(strSetting)

            ' Reached only when every key was read without error, so the success text never
            ' follows a partial load.
            mstrMessage = "Settings loaded."
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes every host field back to the registry through SetRegistryValueWithEncryption, which
    ''' encodes both the key name and its text before storing them. Booleans are stored as encoded
    ''' "True" or "False". An empty field is stored as an empty value, which the next
    ''' LoadHostSettings treats as missing: it writes the in-memory value in its place and keeps
    ''' that value. gstrAppName and gstrDistributorName are not touched here. Returns True with
    ''' "Settings saved." or False with mstrError.
    ''' </summary>
    Public Function SaveHostSettings() As Boolean
        Try
            mstrMessage = ""

            ' Each write stops the sequence on failure, and keys written before the failure stay
            ' written. The key names must match those read in LoadHostSettings.
            If SetRegistryValueWithEncryption("NewVersion", mblnNewVersion, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("WriteToLog", mblnWriteToLog, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("TestCnnOnStart", mblnTestCnnOnStart, mstrError) = False Then Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption("HostFTPSite", mstrHostFTPSite, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("UseInternal", mblnHostUseInternal, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostFTPSiteI", mstrHostFTPSiteI, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostFTPPort", mstrHostFTPPort, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostCnnTimeout", mstrHostCnnTimeout, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostCALRODORFolder", mstrHostCALRODORFolder, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostUsername", mstrHostUsername, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostPassword", mstrHostPassword, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostUsePassive", mblnHostUsePassive, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostUseBinary", mblnHostUseBinary, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostKeepAlive", mblnHostKeepAlive, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("HostEnableSSL", mblnHostEnableSSL, mstrError) = False Then Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption("AppName", mstrAppName, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("LocalImportPath", mstrLocalImportPath, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("LocalExportPath", mstrLocalExportPath, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("LocalSavePath", mstrLocalSavePath, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ImportItemFile", mstrImportItemFile, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ImportItemFileExt", mstrImportItemFileExt, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ImportCustFile", mstrImportCustFile, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ImportCustFileExt", mstrImportCustFileExt, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ImportUPCFile", mstrImportScanFile, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ImportUPCFileExt", mstrImportScanFileExt, mstrError) = False Then Throw New Exception(mstrError)

            If SetRegistryValueWithEncryption("DistributorName", mstrDistributorName, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ZipCALRODORFiles", mblnZipCALRODORFiles, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("ZipDOFiles", mblnZipDOFiles, mstrError) = False Then Throw New Exception(mstrError)
            If SetRegistryValueWithEncryption("JSONFiles", mblnJSONFiles, mstrError) = False Then Throw New Exception(mstrError)

            mstrMessage = "Settings saved."
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Setup Settings"

    ''' <summary>
    ''' The mode index is kept in mintModeIndex as text: setting 2 stores "2", and reading converts
    ''' it back with CInt. Any integer is accepted, but only 0 and 2 have their own meaning in
    ''' BlnSalesmanMode, BlnCorporateMode and StrMode.
    ''' </summary>
    Public Property IntModeIndex As Integer
        Get
            Return CInt(mintModeIndex)
        End Get
        Set(value As Integer)
            mintModeIndex = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' True only for mode index 0. Each read recomputes the answer and stores it in
    ''' mblnSalesmanMode, so that field is only as current as the last read of this property.
    ''' </summary>
    Public ReadOnly Property BlnSalesmanMode As Boolean
        Get
            ' mintModeIndex is text, so this compares it with 0 after VB's implicit conversion.
            If mintModeIndex = 0 Then
                mblnSalesmanMode = True
            Else
                mblnSalesmanMode = False
            End If

            Return mblnSalesmanMode
        End Get
    End Property

    ''' <summary>
    ''' True only for mode index 2, compared the same way as BlnSalesmanMode. Each read refreshes
    ''' mblnCorporateMode.
    ''' </summary>
    Public ReadOnly Property BlnCorporateMode As Boolean
        Get
            If mintModeIndex = 2 Then
                mblnCorporateMode = True
            Else
                mblnCorporateMode = False
            End If

            Return mblnCorporateMode
        End Get
    End Property

    ''' <summary>
    ''' Maps the current index to its display text and caches it in mstrMode. CreateINIModeRecord
    ''' writes mstrMode directly, so its Mode line reflects the last read of this property, not the
    ''' index at the moment the record is built.
    ''' </summary>
    Public ReadOnly Property StrMode As String
        Get
            ' Index 1, and any value other than 0 or 2, reads as "Customer Mode".
            Select Case IntModeIndex
                Case 0 : mstrMode = "Salesman Mode"
                Case 2 : mstrMode = "Corporate Mode"
                Case Else : mstrMode = "Customer Mode"
            End Select

            Return mstrMode
        End Get
    End Property

    ''' <summary>
    ''' The customer, salesman and list properties below store and return text exactly as given,
    ''' with no trimming or validation. CreateDeviceRecord pads the customer and salesman numbers to
    ''' six digits only in its own output.
    ''' </summary>
    Public Property StrCustNo As String
        Get
            Return mstrCustNo
        End Get
        Set(value As String)
            mstrCustNo = value
        End Set
    End Property

    Public Property StrSlsmnNo As String
        Get
            Return mstrSlsmnNo
        End Get
        Set(value As String)
            mstrSlsmnNo = value
        End Set
    End Property

    Public Property StrAltSRNos As String
        Get
            Return mstrAltSRNos
        End Get
        Set(value As String)
            mstrAltSRNos = value
        End Set
    End Property

    Public Property StrCorpCustNos As String
        Get
            Return mstrCorpCustNos
        End Get
        Set(value As String)
            mstrCorpCustNos = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the index also sets StrDeviceCode. Setting StrDeviceCode directly leaves the index
    ''' as it was, so the two agree only when the index was set last.
    ''' </summary>
    Public Property IntDeviceIndex As Integer
        Get
            Return mintDeviceIndex
        End Get
        Set(value As Integer)
            ' Any out-of-range index, negative or past the end, becomes 0 rather than raising an
            ' error.
            If value < 0 Then
                value = 0
            ElseIf value >= mstrAlphabet.Length Then
                value = 0
            End If

            mintDeviceIndex = value
            ' The device code is one character of mstrAlphabet, so mstrAlphabet must be set before
            ' this setter runs. With a 26-character alphabet, index 25 gives the last character
            ' and 26 falls back to index 0.
            mstrDeviceCode = mstrAlphabet.Substring(mintDeviceIndex, 1)
        End Set
    End Property

    ''' <summary>
    ''' Stores any text, with no check against mstrAlphabet and no change to mintDeviceIndex.
    ''' </summary>
    Public Property StrDeviceCode As String
        Get
            Return mstrDeviceCode
        End Get
        Set(value As String)
            mstrDeviceCode = value
        End Set
    End Property

    Public Property StrRCVCode As String
        Get
            Return mstrRCVCode
        End Get
        Set(value As String)
            ' Val reads leading digits and gives 0 for text with none, so "1200" becomes "100"
            ' while "998" and "abc" are stored unchanged.
            If Val(value) >= 999 Then value = CStr(100)
            mstrRCVCode = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the combo box items with the three mode names, in the order "Salesman Mode",
    ''' "Customer Mode", "Corporate Mode". Returns True with "CBO loaded." or False with mstrError.
    ''' </summary>
    Public Function LoadModeCBO(ByRef pcbo As ComboBox) As Boolean
        Try
            mstrMessage = ""
            pcbo.Items.Clear()

            ' StrMode reads the current index, so each index is set before its text is added. Item
            ' positions 0 to 2 then match IntModeIndex; the current index is put back afterwards.
            Dim intKeep As Integer = IntModeIndex
            For intIndex As Integer = 0 To 2
                IntModeIndex = intIndex
                pcbo.Items.Add(StrMode)
            Next
            ' After the loop, mstrMode still holds "Corporate Mode" from the last item. Restoring
            ' the index does not refresh it; it follows the current index again only after the
            ' next read of StrMode.
            IntModeIndex = intKeep

            mstrMessage = "CBO loaded."
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a plain-text record of this device's setup. It holds a header line, the mode with its
    ''' six-digit number, the device code, the setup date and time, and the local application data
    ''' path. Each line ends in CRLF, and the record ends with a blank line.
    ''' </summary>
    Public Function CreateDeviceRecord() As String
        Try
            Dim strCode As String = ""
            ' The header text keeps a trailing space before its line break.
            Dim strRec As String = "Device Code Data File " & vbCrLf

            ' IntModeIndex is compared with EnumMode.inteSalesman. Every other index, corporate
            ' included, takes the Else branch and writes "Customer Mode" with the customer number.
            If IntModeIndex = EnumMode.inteSalesman Then      'Salesman Mode
                ' PadLeft then Replace turns "123" into "000123". Spaces inside the number also
                ' become zeros, and numbers longer than six characters are kept whole.
                strCode = mstrSlsmnNo.PadLeft(6)
                strCode = strCode.Replace(" ", "0")
                strRec &= "Salesman Mode: " & strCode & vbCrLf

            Else       'Customer Mode
                strCode = mstrCustNo.PadLeft(6)
                strCode = strCode.Replace(" ", "0")
                strRec &= "Customer Mode: " & strCode & vbCrLf
            End If

            ' Writes StrDeviceCode as currently held, whether it came from IntDeviceIndex or was
            ' assigned directly.
            strRec &= "Device Code: " & StrDeviceCode & vbCrLf
            ' Date text follows the current culture. The time parts are not zero-padded, so
            ' 9:05:03.007 is written as 9:5:3.7.
            Dim dtNow As DateTime = Now
            ' Now was read once into dtNow, so the date and time lines come from the same instant.
            ' Date zeroes the time part, and VB's text conversion of such a value gives the date
            ' alone, with no midnight time.
            strRec &= "Setup Date:  " & dtNow.Date & vbCrLf
            strRec &= "Setup Time:  " & dtNow.Hour & ":" & dtNow.Minute & ":" _
                   & dtNow.Second & "." & dtNow.Millisecond & vbCrLf
            strRec &= "Path:        " & Application.LocalUserAppDataPath & vbCrLf
            strRec &= vbCrLf

            Return strRec
        Catch ex As Exception
            mstrError = ex.Message
            ' Failure returns an empty record and leaves the reason in mstrError.
            Return ""
        End Try
    End Function

#End Region

#Region "Workflow Options"

    ''' <summary>
    ''' Written to the INI mode record under the key "Credits".
    ''' </summary>
    Public Property BlnAllowCR As Boolean
        Get
            Return mblnAllowCR
        End Get
        Set(value As Boolean)
            mblnAllowCR = value
        End Set
    End Property

    Public Property BlnDefaultCreditsToUM1 As Boolean
        Get
            Return mblnDefaultCreditsToUM1
        End Get
        Set(value As Boolean)
            mblnDefaultCreditsToUM1 = value
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated list of reasons that the default StrReason property splits on each read. It
    ''' is stored exactly as given.
    ''' </summary>
    Public Property StrReasons As String
        Get
            Return mstrReasons
        End Get
        Set(value As String)
            mstrReasons = value
        End Set
    End Property

    ''' <summary>
    ''' Because it is marked Default, an instance can be indexed directly: settings(0) returns the
    ''' first reason. A negative index is caught like one past the end and also gives an empty
    ''' string.
    ''' </summary>
    Default Public ReadOnly Property StrReason(pintIndex As Integer) As String
        Get
            Try
                ' Split does not trim, so "Damaged, Expired" gives " Expired" at index 1. An index
                ' past the end, or no list at all, gives an empty string.
                Return Me.StrReasons.Split(","c)(pintIndex)
            Catch
                Return ""
            End Try
        End Get
    End Property

#End Region

End Class
