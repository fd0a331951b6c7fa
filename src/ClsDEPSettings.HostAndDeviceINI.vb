' Applies settings from caret-separated "Command^Value" lines, with one method for host settings
' and one for device settings. Each recognised command writes its value through
' SetRegistryValueWithEncryption and then copies it into the matching member field, or into
' ObjSettings for device lines. Unknown commands are appended to mstrMessage, and the line still
' counts as a success. Any failure stores its text in mstrError and returns False, so callers
' should check the result after each line.
Partial Public Class ClsDEPSettings

    ''' <summary>
    ''' Lines with no caret, such as blank lines, return True and change nothing. Otherwise the text
    ''' before the first caret picks the setting and the text after it is the value. For example,
    ''' "FTPPort^21" writes "21" under the registry name HostFTPPort and sets mstrHostFTPPort to
    ''' "21".
    ''' </summary>
    Private Function ProcessHostINI(ByVal pstrCmdLine As String) As Boolean
        Try
            If pstrCmdLine.IndexOf("^") < 0 Then
                ProcessHostINI = True
                Exit Function
            End If

            ' Split returns every caret-separated piece, but only pieces 0 and 1 are read. So
            ' "FTP^a^b" stores "a" and drops "^b", and "FTP^" stores an empty string.
            Dim lstrCommand As String = pstrCmdLine.Split("^")(0)
            Dim lstrValue As String = pstrCmdLine.Split("^")(1)

            Select Case lstrCommand
                Case "NewVersion"
                    ' In every branch the registry write comes before the field update. If the
                    ' write fails, the error text is thrown and the field keeps its old value.
                    ' Only the boolean settings go through ConvertBoolean; the registry always
                    ' receives the raw text.
                    If Not SetRegistryValueWithEncryption("NewVersion", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnNewVersion = ConvertBoolean(lstrValue)
                Case "EventLog"
                    If Not SetRegistryValueWithEncryption("WriteToLog", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnWriteToLog = ConvertBoolean(lstrValue)
                Case "AutoCnn"
                    If Not SetRegistryValueWithEncryption("TestCnnOnStart", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnTestCnnOnStart = ConvertBoolean(lstrValue)
                Case "FTP"
                    If Not SetRegistryValueWithEncryption("HostFTPSite", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostFTPSite = lstrValue
                Case "UseInternal"
                    If Not SetRegistryValueWithEncryption("UseInternal", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnHostUseInternal = ConvertBoolean(lstrValue)
                Case "FTPI"
                    If Not SetRegistryValueWithEncryption("HostFTPSiteI", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostFTPSiteI = lstrValue
                Case "FTPPort"
                    If Not SetRegistryValueWithEncryption("HostFTPPort", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostFTPPort = lstrValue
                Case "HostCnnTimeout"
                    If Not SetRegistryValueWithEncryption("HostCnnTimeout", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostCnnTimeout = lstrValue
                Case "CALRODORFolder"
                    If Not SetRegistryValueWithEncryption("HostCALRODORFolder", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostCALRODORFolder = lstrValue
                Case "Username"
                    If Not SetRegistryValueWithEncryption("HostUsername", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostUsername = lstrValue
                Case "Password"
                    If Not SetRegistryValueWithEncryption("HostPassword", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrHostPassword = lstrValue
                ' Passive, DownloadMethod and UploadMethod have empty branches. They are accepted
                ' without touching the registry or any field, and they are not reported as invalid
                ' commands.
                Case "Passive"
                Case "Binary"
                    If Not SetRegistryValueWithEncryption("HostUseBinary", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnHostUseBinary = ConvertBoolean(lstrValue)
                Case "KeepAlive"
                    If Not SetRegistryValueWithEncryption("HostKeepAlive", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnHostKeepAlive = ConvertBoolean(lstrValue)
                Case "EnableSSL"
                    If Not SetRegistryValueWithEncryption("HostEnableSSL", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnHostEnableSSL = ConvertBoolean(lstrValue)
                Case "DownloadMethod"
                Case "UploadMethod"
                Case "LocalExportPath"
                    If Not SetRegistryValueWithEncryption("LocalExportPath", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrLocalExportPath = lstrValue
                Case "AppName"
                    If Not SetRegistryValueWithEncryption("AppName", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrAppName = lstrValue
                    ' The application name is also copied into the global gstrAppName, so code
                    ' that reads the global sees the new value right away.
                    gstrAppName = mstrAppName
                Case "LocalImportPath"
                    If Not SetRegistryValueWithEncryption("LocalImportPath", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrLocalImportPath = lstrValue
                Case "LocalSavePath"
                    If Not SetRegistryValueWithEncryption("LocalSavePath", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrLocalSavePath = lstrValue
                Case "CustFile"
                    If Not SetRegistryValueWithEncryption("ImportCustFile", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrImportCustFile = lstrValue
                Case "CustFileExt"
                    If Not SetRegistryValueWithEncryption("ImportCustFileExt", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrImportCustFileExt = lstrValue
                Case "ItemFile"
                    If Not SetRegistryValueWithEncryption("ImportItemFile", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrImportItemFile = lstrValue
                Case "ItemFileExt"
                    If Not SetRegistryValueWithEncryption("ImportItemFileExt", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrImportItemFileExt = lstrValue
                ' The UPC commands store into the mstrImportScanFile and mstrImportScanFileExt
                ' fields, while the registry names use "UPC".
                Case "UPCFile"
                    If Not SetRegistryValueWithEncryption("ImportUPCFile", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrImportScanFile = lstrValue
                Case "UPCFileExt"
                    If Not SetRegistryValueWithEncryption("ImportUPCFileExt", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrImportScanFileExt = lstrValue
                Case "DistributorName"
                    If Not SetRegistryValueWithEncryption("DistributorName", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mstrDistributorName = lstrValue
                    ' As with AppName, the distributor name is also mirrored into a global.
                    gstrDistributorName = mstrDistributorName
                Case "ZipCALRODORFiles"
                    If Not SetRegistryValueWithEncryption("ZipCALRODORFiles", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnZipCALRODORFiles = ConvertBoolean(lstrValue)
                Case "ZipDOFiles"
                    If Not SetRegistryValueWithEncryption("ZipDOFiles", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnZipDOFiles = ConvertBoolean(lstrValue)
                Case "JSONFiles"
                    If Not SetRegistryValueWithEncryption("JSONFiles", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    mblnJSONFiles = ConvertBoolean(lstrValue)
                Case Else
                    ' An unrecognised command does not fail the call. The whole original line is
                    ' added to mstrMessage, so several bad lines build up one message, one line
                    ' each.
                    mstrMessage += "Command not valid : " & pstrCmdLine & vbNewLine
            End Select

            ProcessHostINI = True
        Catch ex As Exception
            ' Any exception ends up here, including one rethrown from a failed registry write.
            ' mstrError is overwritten, not appended, so it holds only the latest failure.
            mstrError = ex.Message
            ProcessHostINI = False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same caret protocol as ProcessHostINI but accepts only Port and ScanType,
    ''' storing them on ObjSettings. The parameter is typed Object, so IndexOf and Split are
    ''' resolved at run time. A value that does not support them throws, lands in the Catch, and
    ''' returns False.
    ''' </summary>
    Private Function ProcessDeviceINI(ByVal pstrCmdLine As Object) As Boolean
        Try
            If pstrCmdLine.IndexOf("^") < 0 Then
                ProcessDeviceINI = True
                Exit Function
            End If

            Dim lstrCommand As String = pstrCmdLine.Split("^")(0)
            Dim lstrValue As String = pstrCmdLine.Split("^")(1)

            Select Case lstrCommand
                Case "Port"
                    ' The registry is written before the assignment. If the assignment to
                    ' ObjSettings throws, the registry keeps the new value while the method
                    ' returns False.
                    If Not SetRegistryValueWithEncryption("ColDevPort", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    ObjSettings.StrColDevPort = lstrValue
                Case "ScanType"
                    If Not SetRegistryValueWithEncryption("ScanType", lstrValue, mstrError) Then Throw New Exception(mstrError)
                    ' The value is assigned as raw text to IntScanType. Any conversion happens on
                    ' assignment, and a failure there is caught below.
                    ObjSettings.IntScanType = lstrValue
                Case Else
                    ' Device lines with an unknown command share the same mstrMessage build-up as
                    ' host lines.
                    mstrMessage += "Command not valid : " & pstrCmdLine & vbNewLine
            End Select

            ProcessDeviceINI = True
        Catch ex As Exception
            mstrError = ex.Message
            ProcessDeviceINI = False
        End Try
    End Function

End Class
