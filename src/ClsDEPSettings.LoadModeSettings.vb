' Reads a fixed sequence of named registry values into this class's mode-setting fields and
' reports success as a Boolean. Each setting follows the same two-step pattern. LoadRegistryValue
' is called with the registry name, the shared buffer strTemp, the field's current value and
' mstrError. A non-empty strTemp then replaces the field: through ConvertBoolean for Boolean
' fields, converted to Integer for the two index fields, and as is for strings. A failed read is
' turned into an exception, so one Catch handles every step, and callers read mstrMessage or
' mstrError afterwards to learn the outcome.
Partial Public Class ClsDEPSettings

    ''' <summary>
    ''' Returns True only when every read in the sequence succeeds and every conversion works. The
    ''' first failure stops the sequence, so fields handled before it hold their new values and the
    ''' rest keep whatever they held before the call; nothing already assigned is rolled back.
    ''' </summary>
    Public Function LoadModeSettings() As Boolean

        Try

            ' One buffer is reused for every setting, and each emptiness test reads strTemp
            ' straight after its own LoadRegistryValue call, so each test must stay directly
            ' paired with the call above it.
            Dim strTemp As String = String.Empty

            ' Cleared first so that after a failure mstrMessage stays empty and only mstrError
            ' carries text; the success text is set only after the last read.
            mstrMessage = String.Empty


            ' A False return from LoadRegistryValue is converted into an exception carrying
            ' mstrError, so control jumps straight to the Catch, which copies the same text back
            ' into mstrError and returns False. Every following read uses this same pattern.
            If Not LoadRegistryValue(mstrRegNmModeIndex, strTemp, mintModeIndex, mstrError) Then Throw New Exception(mstrError)
            ' An empty string means no value came back, so the field keeps its current value. The
            ' String-to-Integer assignment is converted implicitly: "3" gives 3, while a
            ' non-numeric text such as "x" raises an exception that ends the load with False and
            ' the conversion message in mstrError.
            If strTemp <> String.Empty Then mintModeIndex = strTemp

            If Not LoadRegistryValue(mstrRegNmMode, strTemp, StrMode, mstrError) Then Throw New Exception(mstrError)
            ' String settings are copied exactly as read, with no trimming or validation; for
            ' example "0042" is stored as the text "0042", not as a number.
            If Not LoadRegistryValue(mstrRegNmSlsmnNo, strTemp, mstrSlsmnNo, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrSlsmnNo = strTemp
            If Not LoadRegistryValue(mstrRegNmCustNo, strTemp, mstrCustNo, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrCustNo = strTemp
            If Not LoadRegistryValue(mstrRegNmAllowCR, strTemp, mblnAllowCR, mstrError) Then Throw New Exception(mstrError)
            ' Boolean settings pass the text through ConvertBoolean before assignment, so whatever
            ' ConvertBoolean returns for that text decides the flag, and an empty read leaves the
            ' existing flag untouched.
            If strTemp <> String.Empty Then mblnAllowCR = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmReasons, strTemp, mstrReasons, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrReasons = strTemp
            If Not LoadRegistryValue(mstrRegNmDefaultCreditsToUM1, strTemp, mblnDefaultCreditsToUM1, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnDefaultCreditsToUM1 = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmCorpCustNos, strTemp, mstrCorpCustNos, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrCorpCustNos = strTemp
            If Not LoadRegistryValue(mstrRegNmAllowLabels, strTemp, mblnAllowLabels, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowLabels = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowAutoLabels, strTemp, mblnAllowAutoLabels, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowAutoLabels = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowRetailInv, strTemp, mblnAllowRetailInv, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowRetailInv = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowPrebooks, strTemp, mblnAllowPrebooks, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowPrebooks = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowPriceChg, strTemp, mblnAllowPriceChg, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowPriceChg = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowRoutes, strTemp, mblnAllowRoutes, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowRoutes = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowPOs, strTemp, mblnAllowPOs, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowPOs = ConvertBoolean(strTemp)
            ' Each setting is read on its own: the multiple-warehouse flag, the warehouse list and
            ' the default warehouse are loaded separately, and nothing here checks that the
            ' default appears in the list.
            If Not LoadRegistryValue(mstrRegNmMultipleWarehouse, strTemp, mblnMultipleWarehouse, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnMultipleWarehouse = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmWarehouses, strTemp, mstrWarehouses, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrWarehouses = strTemp
            If Not LoadRegistryValue(mstrRegNmDefaultWarehouse, strTemp, mstrDefaultWarehouse, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrDefaultWarehouse = strTemp
            If Not LoadRegistryValue(mstrRegNmClearScanner, strTemp, mblnClearScanner, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnClearScanner = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAutoUpdateFiles, strTemp, mblnAutoUpdateFiles, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAutoUpdateFiles = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowUnit1, strTemp, mblnAllowUnit1, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowUnit1 = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowUnit2, strTemp, mblnAllowUnit2, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowUnit2 = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowUnit3, strTemp, mblnAllowUnit3, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowUnit3 = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAllowUnit4, strTemp, mblnAllowUnit4, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAllowUnit4 = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmDeviceIndex, strTemp, mintDeviceIndex, mstrError) Then Throw New Exception(mstrError)
            ' CInt does the same job as the implicit conversion used for the mode index: "2"
            ' becomes 2, while a text that is not numeric or lies outside the Integer range throws
            ' and is reported through the Catch.
            If strTemp <> String.Empty Then mintDeviceIndex = CInt(strTemp)

            If Not LoadRegistryValue(mstrRegNmDeviceCode, strTemp, mstrDeviceCode, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrDeviceCode = strTemp
            If Not LoadRegistryValue(mstrRegNmRCVCode, strTemp, mstrRCVCode, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrRCVCode = strTemp
            If Not LoadRegistryValue(mstrRegNmDspTicker, strTemp, mblnDisplayTicker, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnDisplayTicker = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmLabelPrinting, strTemp, mblnLabelPrinting, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnLabelPrinting = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmLabelExpires, strTemp, mstrLabelExpires, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrLabelExpires = strTemp
            If Not LoadRegistryValue(mstrRegNmLabelServer, strTemp, mstrLabelServer, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrLabelServer = strTemp
            If Not LoadRegistryValue(mstrRegNmAuthUser, strTemp, mstrAuthUser, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrAuthUser = strTemp
            If Not LoadRegistryValue(mstrRegNmAuthPass, strTemp, mstrAuthPass, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrAuthPass = strTemp
            If Not LoadRegistryValue(mstrRegNmLicenseKey, strTemp, mstrLicenseKey, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrLicenseKey = strTemp
            If Not LoadRegistryValue(mstrRegNmQtyEntry, strTemp, mblnQtyEntry, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnQtyEntry = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAudioFeedback, strTemp, mblnAudioFeedback, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnAudioFeedback = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmScreenRotate, strTemp, mblnScreenRotate, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnScreenRotate = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmAltSRNos, strTemp, mstrAltSRNos, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrAltSRNos = strTemp
            If Not LoadRegistryValue(mstrRegNmCALRODORConnect, strTemp, mblnCALRODORConnect, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnCALRODORConnect = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmShowPricing, strTemp, mblnShowPricing, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnShowPricing = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmOrdEntryV2, strTemp, mblnOrdEntryV2, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnOrdEntryV2 = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmDCSite, strTemp, mstrDCSite, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrDCSite = strTemp
            If Not LoadRegistryValue(mstrRegNmDCUser, strTemp, mstrDCUser, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrDCUser = strTemp
            If Not LoadRegistryValue(mstrRegNmDCPass, strTemp, mstrDCPass, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrDCPass = strTemp
            If Not LoadRegistryValue(mstrRegNmCALRODOROffice, strTemp, mblnCALRODOROffice, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnCALRODOROffice = ConvertBoolean(strTemp)
            ' The registry name used here is mstrRegNmClasses, and its value fills
            ' mblnCALRODORClasses.
            If Not LoadRegistryValue(mstrRegNmClasses, strTemp, mblnCALRODORClasses, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnCALRODORClasses = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmEnablePrinting, strTemp, mblnEnablePrinting, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnEnablePrinting = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmCompanyWeb, strTemp, mblnCompanyWeb, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnCompanyWeb = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmCompanySite, strTemp, mstrCompanySite, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrCompanySite = strTemp
            If Not LoadRegistryValue(mstrRegNmCompanyEmail, strTemp, mstrCompanyEmail, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrCompanyEmail = strTemp
            ' The registry name mstrRegNmCompanyEmailOn fills the Boolean mblnCompanyEmail, while
            ' the address text read through mstrRegNmCompanyEmail just above went to
            ' mstrCompanyEmail; the two registry names differ only by their suffix.
            If Not LoadRegistryValue(mstrRegNmCompanyEmailOn, strTemp, mblnCompanyEmail, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnCompanyEmail = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmCatsToExclude, strTemp, mstrCatsToExclude, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrCatsToExclude = strTemp
            If Not LoadRegistryValue(mstrRegNmInfobate, strTemp, mblnInfobate, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnInfobate = ConvertBoolean(strTemp)
            If Not LoadRegistryValue(mstrRegNmInfobateSite, strTemp, mstrInfobateSite, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrInfobateSite = strTemp
            If Not LoadRegistryValue(mstrRegNmVoidsReport, strTemp, mblnVoidsReport, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnVoidsReport = ConvertBoolean(strTemp)
            ' License type, distribution type and license user are stored as the raw strings read,
            ' with no interpretation in this method.
            If Not LoadRegistryValue(mstrRegNmLicenseType, strTemp, mstrLicenseType, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrLicenseType = strTemp
            If Not LoadRegistryValue(mstrRegNmDistType, strTemp, mstrDistType, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrDistType = strTemp
            If Not LoadRegistryValue(mstrRegNmLicenseUser, strTemp, mstrLicenseUser, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrLicenseUser = strTemp
            If Not LoadRegistryValue(mstrRegNmLicenseKey, strTemp, mstrLicenseKey, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mstrLicenseKey = strTemp
            If Not LoadRegistryValue(mstrRegNmProdCat, strTemp, mblnProductCatalog, mstrError) Then Throw New Exception(mstrError)
            If strTemp <> String.Empty Then mblnProductCatalog = ConvertBoolean(strTemp)

            ' Reached only when every read and conversion above succeeded.
            mstrMessage = "Settings loaded."
            Return True

        Catch ex As Exception
            ' The exception text replaces whatever mstrError held. For a failed read it is the
            ' same text LoadRegistryValue reported, while for a conversion failure it is the
            ' runtime's message; mstrMessage stays empty in both cases.
            mstrError = ex.Message
            Return False
        End Try


    End Function

End Class
