' Saves the current mode and feature settings to the registry through
' SetRegistryValueWithEncryption, and loads settings from a host INI file into the class's fields.
' SaveModeSettings works out the mode index from the rep and corporate customer fields, then
' writes each field in a fixed order and stops at the first failed write. ReadHostINIFile makes
' sure the ObjSettings.StrCALRODORPath folder exists, passes the file to InternalLoadFromFile, and
' deletes the file once loading reports success. InternalLoadFromFile reads the file line by line,
' keeps track of the bracketed section it is in, and sends each data line to ProcessHostINI,
' ProcessDeviceINI, ProcessModeINI or ProcessReasonsINI. Both public methods report through the
' shared mstrMessage and mstrError fields and return a Boolean instead of throwing.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class ClsDEPSettings

    ''' <summary>
    ''' Returns True, and sets mstrMessage, only when every write succeeds. A failed write throws,
    ''' and the Catch skips all later writes. Values written before the failure stay in the
    ''' registry, and the remaining ones are not written in this call.
    ''' </summary>
    Public Function SaveModeSettings() As Boolean
        Try

            ' Cleared first so that a failed save leaves an empty message rather than an older
            ' success text.
            mstrMessage = ""
            ' The mode index is derived, not taken from input. A rep number other than blank or
            ' the default "None" gives 0. Otherwise it is 1, or 2 if corporate customer numbers
            ' are other than blank or the default "000000". For example, rep "" and corporate
            ' "12,15" gives 2, while rep "7" gives 0 whatever the customer fields hold. If
            ' mstrSlsmnNo or mstrCorpCustNos is Nothing, Trim throws, the Catch returns False,
            ' and nothing has been written yet.
            If mstrSlsmnNo.Trim.Length > 0 AndAlso mstrSlsmnNo <> "None" Then
                mintModeIndex = 0
            Else
                mintModeIndex = 1
                If mstrCorpCustNos.Trim.Length > 0 AndAlso mstrCorpCustNos <> "000000" Then mintModeIndex = 2
            End If
            ' Each call takes the registry name field, the value and mstrError. A False result is
            ' turned into an exception carrying the text in mstrError, so the Catch puts that same
            ' text back into mstrError. The derived mode index is written before StrMode and the
            ' raw rep and customer fields.
            If SetRegistryValueWithEncryption(mstrRegNmModeIndex, mintModeIndex, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmMode, StrMode, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmSlsmnNo, mstrSlsmnNo, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCustNo, mstrCustNo, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCorpCustNos, mstrCorpCustNos, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAltSRNos, mstrAltSRNos, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowCR, mblnAllowCR, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmReasons, mstrReasons, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDefaultCreditsToUM1, mblnDefaultCreditsToUM1, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowLabels, mblnAllowLabels, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowAutoLabels, mblnAllowAutoLabels, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowRetailInv, mblnAllowRetailInv, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowPrebooks, mblnAllowPrebooks, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowPriceChg, mblnAllowPriceChg, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowRoutes, mblnAllowRoutes, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowPOs, mblnAllowPOs, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmMultipleWarehouse, mblnMultipleWarehouse, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmWarehouses, mstrWarehouses, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDefaultWarehouse, mstrDefaultWarehouse, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmClearScanner, mblnClearScanner, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAutoUpdateFiles, mblnAutoUpdateFiles, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowUnit1, mblnAllowUnit1, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowUnit2, mblnAllowUnit2, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowUnit3, mblnAllowUnit3, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAllowUnit4, mblnAllowUnit4, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            ' The device index and code are stored as they are held in the fields; unlike the mode
            ' index, they are not recalculated here.
            If SetRegistryValueWithEncryption(mstrRegNmDeviceIndex, mintDeviceIndex, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDeviceCode, mstrDeviceCode, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmRCVCode, mstrRCVCode, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDspTicker, mblnDisplayTicker, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLabelPrinting, mblnLabelPrinting, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLabelExpires, mstrLabelExpires, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLabelServer, mstrLabelServer, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAuthUser, mstrAuthUser, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAuthPass, mstrAuthPass, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLicenseKey, mstrLicenseKey, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmQtyEntry, mblnQtyEntry, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmAudioFeedback, mblnAudioFeedback, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmScreenRotate, mblnScreenRotate, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCALRODORConnect, mblnCALRODORConnect, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmShowPricing, mblnShowPricing, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmOrdEntryV2, mblnOrdEntryV2, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDCSite, mstrDCSite, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDCUser, mstrDCUser, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDCPass, mstrDCPass, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCALRODOROffice, mblnCALRODOROffice, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmClasses, mblnCALRODORClasses, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmEnablePrinting, mblnEnablePrinting, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCompanyWeb, mblnCompanyWeb, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCompanySite, mstrCompanySite, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCompanyEmailOn, mblnCompanyEmail, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCompanyEmail, mstrCompanyEmail, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmCatsToExclude, mstrCatsToExclude, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmInfobate, mblnInfobate, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmInfobateSite, mstrInfobateSite, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmVoidsReport, mblnVoidsReport, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmProdCat, mblnProductCatalog, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLicenseType, mstrLicenseType, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmDistType, mstrDistType, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLicenseUser, mstrLicenseUser, mstrError) = False Then
                Throw New Exception(mstrError)
            End If
            If SetRegistryValueWithEncryption(mstrRegNmLicenseKey, mstrLicenseKey, mstrError) = False Then
                Throw New Exception(mstrError)
            End If

            mstrMessage = "Mode settings saved."
            Return True

        Catch ex As Exception
            ' Holds the message of either a helper failure raised above or an unexpected error,
            ' such as Trim on a Nothing field. On this path mstrMessage stays empty.
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the file at pstrPathFile exists and InternalLoadFromFile returns
    ''' True. Because the file is then deleted, a second call with the same path returns False.
    ''' </summary>
    Public Function ReadHostINIFile(ByVal pstrPathFile As String, ByVal pstrFile As String) As Boolean
        Try
            mstrMessage = ""

            ' Checks the folder in ObjSettings.StrCALRODORPath, not the folder of pstrPathFile.
            ' The folder is created even when no file turns up, and mstrMessage then reads
            ' "Creating Directory. ".
            If Directory.Exists(ObjSettings.StrCALRODORPath) = False Then
                mstrMessage &= "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrCALRODORPath)
            End If

            If File.Exists(pstrPathFile) = True Then
                If InternalLoadFromFile(pstrPathFile) = True Then
                    ' The file is deleted only after a load that returned True, so a load that
                    ' returns False leaves it in place for another attempt. If Delete throws, the
                    ' Catch returns False even though the fields have already been filled from the
                    ' file.
                    File.Delete(pstrPathFile)
                    Return True
                Else
                    Return False
                End If
            Else
                ' A missing file returns False without setting mstrError, so a caller cannot tell
                ' it apart from a failed load by the error text.
                Return False
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when the file cannot be opened. Once reading starts, it returns True even
    ''' if reading stopped early, whether or not an error was recorded in mstrError.
    ''' </summary>
    Private Function InternalLoadFromFile(ByVal pstrPathFile As String) As Boolean
        Try
            Dim objReader As StreamReader
            Dim strLine As String = ""
            Dim strCheck As String = ""
            ' Starts at 0, so any lines before the first recognised header are ignored. The values
            ' 1, 2, 3 and 7 select the handler for the lines that follow.
            Dim intSection As Integer
            objReader = File.OpenText(pstrPathFile)

            Try
                ' Peek returns -1 at the end of the stream, so the loop reads until the last line.
                Do While objReader.Peek <> -1
                    strLine = objReader.ReadLine
                    Try

                        ' Lines shorter than two characters after trimming, including blank lines,
                        ' are skipped. This also keeps Substring(0, 2) in range, because the
                        ' untrimmed line is at least as long as the trimmed one.
                        If strLine.Trim.Length < 2 Then Continue Do

                        ' Only the first two characters of the untrimmed line decide the section.
                        ' "[Host]" and "[Hx" both give section 1, while " [Host]" with a leading
                        ' space does not match and goes to the current handler as data.
                        strCheck = strLine.Substring(0, 2)

                        Select Case strCheck

                            Case "[H"
                                intSection = 1
                                Continue Do

                            ' The numbers do not follow the order of the headers: "[M" maps to 3,
                            ' which calls ProcessModeINI, and "[C" maps to 2, which calls
                            ' ProcessDeviceINI.
                            Case "[M"
                                intSection = 3
                                Continue Do

                            Case "[C"
                                intSection = 2
                                Continue Do

                            ' Empties mstrReasons when the reasons section begins, so
                            ' ProcessReasonsINI starts from an empty field each time an "[R"
                            ' header appears.
                            Case "[R"
                                intSection = 7
                                mstrReasons = ""
                                Continue Do

                            ' Any other line, including an unknown header such as "[X]", falls
                            ' through and is passed to the current section's handler as data.
                            Case Else

                        End Select

                        ' Skips lines that come before any recognised header, such as comments or
                        ' data at the top of the file.
                        If intSection = 0 Then Continue Do

                        Select Case intSection

                            Case 1
                                ProcessHostINI(strLine)

                            Case 2
                                ProcessDeviceINI(strLine)

                            Case 3
                                ProcessModeINI(strLine)

                            Case 7
                                ProcessReasonsINI(strLine)

                        End Select
                    Catch
                        ' An exception while handling one line stops reading the rest of the file
                        ' without recording an error. The method still returns True, so
                        ' ReadHostINIFile deletes the file.
                        Exit Do
                    End Try
                Loop

            Catch ex As Exception
                ' A read error is stored without the method-name prefix, and execution continues
                ' to Return True after the Finally.
                mstrError = ex.Message
            Finally
                ' Runs whether the loop ended normally, through Exit Do or through an error, so
                ' the file is closed before ReadHostINIFile tries to delete it.
                objReader.Close()
                objReader.Dispose()
                objReader = Nothing
            End Try
            Return True
        Catch ex As Exception
            ' Reached mainly when File.OpenText fails, for example on a locked or missing file.
            ' The prefix shows where the failure happened.
            mstrError = "InternalLoadFromFile-" & ex.Message
            Return False
        End Try
    End Function

End Class
