' Applies settings lines of the form "name^value" to the device configuration, stores accumulated
' reason codes, and writes a local INI file built from three record sections. Each recognised
' setting is first saved through SetRegistryValueWithEncryption and only copied into its matching
' in-memory field once that save reports success. A failed save is turned into an exception so
' that one catch block per method can report it. Every method here reports failure by returning
' False and leaving the text in mstrError. Progress and ignored-command notes are collected in
' mstrMessage.
Imports System.IO

Partial Public Class ClsDEPSettings

#Region "Properties"
    ''' <summary>
    ''' Handles one settings line by choosing a registry name and an in-memory field from the text
    ''' before the caret and storing the text after it. It returns True both for applied settings
    ''' and for lines it skips or does not recognise, so False means only that a save or conversion
    ''' failed. Because the registry write comes before the field assignment, the stored value and
    ''' the field can differ if the assignment itself throws.
    ''' </summary>
    Private Function ProcessModeINI(pstrCmdLine As String) As Boolean
        Try
            ' A line without a caret, such as a blank line or a section header, is treated as
            ' nothing to do and counts as success.
            If pstrCmdLine.IndexOf("^") < 0 Then Return True
            ' Only the first two caret-separated pieces are used, so "CustNo^123^X" stores "123"
            ' and drops "X". An empty value, as in "CustNo^", is stored as an empty string.
            Dim strParam As String = pstrCmdLine.Split("^")(0)
            Dim strValue As String = pstrCmdLine.Split("^")(1)

            ' Most branches follow the same pattern: save the value under a fixed registry name,
            ' then keep it in a field. A False result from the save is turned into an exception
            ' carrying mstrError, so the catch block below handles it.
            Select Case strParam
                Case "Mode"
                    If SetRegistryValueWithEncryption(mstrRegNmMode, strValue, mstrError) Then
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "ModeIndex"
                    If SetRegistryValueWithEncryption(mstrRegNmModeIndex, strValue, mstrError) Then
                        ' The string is converted implicitly to the integer field. A non-numeric
                        ' value throws here after the registry write has already succeeded, and
                        ' the method then returns False.
                        mintModeIndex = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CustNo"
                    If SetRegistryValueWithEncryption(mstrRegNmCustNo, strValue, mstrError) Then
                        mstrCustNo = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "SlsmnNo"
                    If SetRegistryValueWithEncryption(mstrRegNmSlsmnNo, strValue, mstrError) Then
                        mstrSlsmnNo = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CorpCustNos"
                    If SetRegistryValueWithEncryption(mstrRegNmCorpCustNos, strValue, mstrError) Then
                        mstrCorpCustNos = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "AltSRNos"
                    If SetRegistryValueWithEncryption(mstrRegNmAltSRNos, strValue, mstrError) Then
                        mstrAltSRNos = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Credits"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowCR, strValue, mstrError) Then
                        ' Flag settings are stored in the registry as the raw text and kept in
                        ' memory only as the result of ConvertBoolean, so the registry keeps
                        ' exactly what the line held.
                        mblnAllowCR = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DefaultCreditsToUM1"
                    If SetRegistryValueWithEncryption(mstrRegNmDefaultCreditsToUM1, strValue, mstrError) Then
                        mblnDefaultCreditsToUM1 = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Labels"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowLabels, strValue, mstrError) Then
                        mblnAllowLabels = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "AutoLabels"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowAutoLabels, strValue, mstrError) Then
                        mblnAllowAutoLabels = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "RetailInv"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowRetailInv, strValue, mstrError) Then
                        mblnAllowRetailInv = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Prebooks"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowPrebooks, strValue, mstrError) Then
                        mblnAllowPrebooks = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Price"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowPriceChg, strValue, mstrError) Then
                        mblnAllowPriceChg = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Routes"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowRoutes, strValue, mstrError) Then
                        mblnAllowRoutes = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "POs"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowPOs, strValue, mstrError) Then
                        mblnAllowPOs = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "MultipleWarehouse"
                    If SetRegistryValueWithEncryption(mstrRegNmMultipleWarehouse, strValue, mstrError) Then
                        mblnMultipleWarehouse = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Warehouses"
                    If SetRegistryValueWithEncryption(mstrRegNmWarehouses, strValue, mstrError) Then
                        mstrWarehouses = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DefaultWarehouse"
                    If SetRegistryValueWithEncryption(mstrRegNmDefaultWarehouse, strValue, mstrError) Then
                        mstrDefaultWarehouse = strValue
                        ' Val reads only the leading number, so "0", blank or non-numeric
                        ' values leave ImportItemFile at its previous value. For example, "1"
                        ' gives the base "ITEMS", "3" gives "ITEMS3", " 2 " gives "ITEMS2", and
                        ' "3A" gives "ITEMS3A".
                        If Val(mstrDefaultWarehouse) >= 1 Then
                            strValue = "ITEMS" & If(Val(mstrDefaultWarehouse) > 1, mstrDefaultWarehouse.Trim, "")
                            ' A second registry entry, under the literal name "ImportItemFile", is
                            ' derived from the warehouse number. If this write fails, the new
                            ' DefaultWarehouse value has already been saved and assigned, and the
                            ' method still returns False.
                            If SetRegistryValueWithEncryption("ImportItemFile", strValue, mstrError) Then
                                mstrImportItemFile = strValue
                            Else
                                Throw New Exception(mstrError)
                            End If
                        End If
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "ClearScanner"
                    If SetRegistryValueWithEncryption(mstrRegNmClearScanner, strValue, mstrError) Then
                        mblnClearScanner = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "AutoUpdateFiles"
                    If SetRegistryValueWithEncryption(mstrRegNmAutoUpdateFiles, strValue, mstrError) Then
                        mblnAutoUpdateFiles = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Unit1"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowUnit1, strValue, mstrError) Then
                        mblnAllowUnit1 = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Unit2"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowUnit2, strValue, mstrError) Then
                        mblnAllowUnit2 = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Unit3"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowUnit3, strValue, mstrError) Then
                        mblnAllowUnit3 = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Unit4"
                    If SetRegistryValueWithEncryption(mstrRegNmAllowUnit4, strValue, mstrError) Then
                        mblnAllowUnit4 = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DeviceCode"
                    If SetRegistryValueWithEncryption(mstrRegNmDeviceCode, strValue, mstrError) Then
                        mstrDeviceCode = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                ' In Visual Basic a Case does not fall through, so "DeviceIndex" matches an empty
                ' branch. The line is accepted with nothing stored and no "Command not valid" note
                ' added.
                Case "DeviceIndex"
                Case "SeqNo"
                    ' The "SeqNo" parameter is stored under the RCV code registry name and in
                    ' mstrRCVCode, not under a name of its own.
                    If SetRegistryValueWithEncryption(mstrRegNmRCVCode, strValue, mstrError) Then
                        mstrRCVCode = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DisplayTicker"
                    If SetRegistryValueWithEncryption(mstrRegNmDspTicker, strValue, mstrError) Then
                        mblnDisplayTicker = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "LabelPrinting"
                    If SetRegistryValueWithEncryption(mstrRegNmLabelPrinting, strValue, mstrError) Then
                        mblnLabelPrinting = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "LabelExpires"
                    If SetRegistryValueWithEncryption(mstrRegNmLabelExpires, strValue, mstrError) Then
                        mstrLabelExpires = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "AllowMultOpen"
                    If SetRegistryValueWithEncryption(mstrRegNmMultipleOpen, strValue, mstrError) Then
                        mblnMultipleOpen = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "ScreenRotate"
                    If SetRegistryValueWithEncryption(mstrRegNmScreenRotate, strValue, mstrError) Then
                        mblnScreenRotate = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CALRODORConnect"
                    If SetRegistryValueWithEncryption(mstrRegNmCALRODORConnect, strValue, mstrError) Then
                        mblnCALRODORConnect = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "ShowPricing"
                    If SetRegistryValueWithEncryption(mstrRegNmShowPricing, strValue, mstrError) Then
                        mblnShowPricing = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "OrdEntryV2"
                    If SetRegistryValueWithEncryption(mstrRegNmOrdEntryV2, strValue, mstrError) Then
                        mblnOrdEntryV2 = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DCSite"
                    If SetRegistryValueWithEncryption(mstrRegNmDCSite, strValue, mstrError) Then
                        mstrDCSite = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DCUser"
                    If SetRegistryValueWithEncryption(mstrRegNmDCUser, strValue, mstrError) Then
                        mstrDCUser = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DCPass"
                    If SetRegistryValueWithEncryption(mstrRegNmDCPass, strValue, mstrError) Then
                        mstrDCPass = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CALRODOROffice"
                    If SetRegistryValueWithEncryption(mstrRegNmCALRODOROffice, strValue, mstrError) Then
                        mblnCALRODOROffice = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Classes"
                    If SetRegistryValueWithEncryption(mstrRegNmClasses, strValue, mstrError) Then
                        mblnCALRODORClasses = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "EnablePrinting"
                    If SetRegistryValueWithEncryption(mstrRegNmEnablePrinting, strValue, mstrError) Then
                        mblnEnablePrinting = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CompanyWeb"
                    If SetRegistryValueWithEncryption(mstrRegNmCompanyWeb, strValue, mstrError) Then
                        mblnCompanyWeb = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CompanySite"
                    If SetRegistryValueWithEncryption(mstrRegNmCompanySite, strValue, mstrError) Then
                        mstrCompanySite = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CompanyEmailOn"
                    If SetRegistryValueWithEncryption(mstrRegNmCompanyEmailOn, strValue, mstrError) Then
                        mblnCompanyEmail = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CompanyEmail"
                    If SetRegistryValueWithEncryption(mstrRegNmCompanyEmail, strValue, mstrError) Then
                        mstrCompanyEmail = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "CatsToExclude"
                    If SetRegistryValueWithEncryption(mstrRegNmCatsToExclude, strValue, mstrError) Then
                        mstrCatsToExclude = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "Infobate"
                    If SetRegistryValueWithEncryption(mstrRegNmInfobate, strValue, mstrError) Then
                        mblnInfobate = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "InfobateSite"
                    If SetRegistryValueWithEncryption(mstrRegNmInfobateSite, strValue, mstrError) Then
                        mstrInfobateSite = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "VoidsReport"
                    If SetRegistryValueWithEncryption(mstrRegNmVoidsReport, strValue, mstrError) Then
                        mblnVoidsReport = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "LicenseType"
                    If SetRegistryValueWithEncryption(mstrRegNmLicenseType, strValue, mstrError) Then
                        mstrLicenseType = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "DistType"
                    If SetRegistryValueWithEncryption(mstrRegNmDistType, strValue, mstrError) Then
                        mstrDistType = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "LicenseUser"
                    If SetRegistryValueWithEncryption(mstrRegNmLicenseUser, strValue, mstrError) Then
                        mstrLicenseUser = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "LicenseKey"
                    If SetRegistryValueWithEncryption(mstrRegNmLicenseKey, strValue, mstrError) Then
                        mstrLicenseKey = strValue
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case "ProductCatalog"
                    If SetRegistryValueWithEncryption(mstrRegNmProdCat, strValue, mstrError) Then
                        mblnProductCatalog = ConvertBoolean(strValue)
                    Else
                        Throw New Exception(mstrError)
                    End If
                Case Else
                    ' Unrecognised parameters do not fail the run. Each one adds a line to
                    ' mstrMessage, and the method still returns True, so a caller can keep going
                    ' and show all such lines together at the end.
                    mstrMessage &= "Command not valid : " & pstrCmdLine & vbCrLf
            End Select

            Return True
        Catch ex As Exception
            ' The exception message, whether from a failed save or from a conversion, replaces
            ' mstrError so that the caller can read it after receiving False.
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one reason to the comma-separated list held in mstrReasons and saves the whole list to
    ''' the registry again after each call. Values are neither checked nor de-duplicated, so sending
    ''' the same reason twice lists it twice. mstrReasons must already hold a string: calling Trim
    ''' on Nothing throws, and that exception is caught and reported as False.
    ''' </summary>
    Private Function ProcessReasonsINI(pstrCmdLine As Object) As Boolean
        Try
            Dim strReason As String = CStr(pstrCmdLine)

            ' The first reason is stored without a leading comma. Starting from "", adding
            ' "Damaged" gives "Damaged", then adding "Late" gives "Damaged,Late". A list holding
            ' only spaces counts as empty and is replaced.
            If mstrReasons.Trim.Length = 0 Then
                mstrReasons = strReason
            Else
                mstrReasons &= "," & strReason
            End If

            ' The list in memory is extended before this save, so if the save fails, mstrReasons
            ' still holds the new reason while the registry keeps the older list.
            If SetRegistryValueWithEncryption(mstrRegNmReasons, mstrReasons, mstrError) Then
            Else
                Throw New Exception(mstrError)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the local INI file again from scratch, writing the host, device and mode records in
    ''' that order into StrRCVINIPathFile. It returns True after the write, and on any I/O or
    ''' record-building error it returns False with the message in mstrError.
    ''' </summary>
    Public Function CreateLocalINIFile() As Boolean
        Dim strINIData As String = ""

        Try
            ' Clearing mstrMessage here means it afterwards holds only the progress notes from
            ' this call.
            mstrMessage = ""
            ' Only the ObjSettings.StrCALRODORPath directory is ensured here. CreateDirectory also
            ' creates any missing parent folders.
            If Not Directory.Exists(ObjSettings.StrCALRODORPath) Then
                mstrMessage &= "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrCALRODORPath)
            End If

            ' The old file is removed before the new content is built, so if any record builder
            ' throws, no INI file is left at that path.
            If File.Exists(StrRCVINIPathFile) Then
                File.Delete(StrRCVINIPathFile)
            End If

            ' The three sections are joined as plain text with no separator added here, so each
            ' builder must supply its own line endings for the sections to stay apart.
            strINIData = CreateINIHostRecord()
            strINIData &= CreateINIDeviceRecord()
            strINIData &= CreateINIModeRecord()

            File.WriteAllText(StrRCVINIPathFile, strINIData)
            mstrMessage &= "File Created. "

            Return True
        Catch ex As Exception
            ' The partial mstrMessage, for example "Creating Directory. " without "File Created.
            ' ", shows how far the method got before it failed.
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region
End Class
