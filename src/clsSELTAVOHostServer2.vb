' Exchanges files with a host over FTP through one shared upload helper, and reloads local
' database tables from the data files that come back. Every public operation returns a Boolean,
' catches its own exceptions, and leaves its outcome in StrError, StrMessage and StrMessageDetail
' or in the host, DAT and DO log strings. Paths, filenames, mode flags and the database all come
' from the shared ObjSettings object, which must be set up before any call. Device tests and
' activation download the device file, write a status note into it and upload it to the DEVICES
' folder. Imports reset an in-memory collection, download one data file, clear its table, reload
' it and raise a UI event. Order export creates, sends and then archives files.
Imports System.IO

Public Class ClsSELTAVOHostServer2

    ''' <summary>
    ''' Holds the text of the most recent failure. Several methods (CreateLocalTestFile,
    ''' ActivateAccount, ExportOrders) do not reset it on entry, so callers should read it only
    ''' after a False return.
    ''' </summary>
    Private mstrError As String = ""
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the status text of the latest call. Most methods blank it on entry. A nested call
    ''' therefore replaces its caller's text: CreateLocalDeviceFile calling TestFTPDownload is one
    ''' case.
    ''' </summary>
    Private mstrMessage As String = ""
    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Trace built by AddToLog, one entry per line. It grows until ClearLog runs; the constructor
    ''' calls ClearLog first.
    ''' </summary>
    Private mstrLog As String = ""
    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property

    ''' <summary>
    ''' Receives the FTP helper's detail text after a failed test upload. Only TestFTPUpload and
    ''' UploadDeviceFile blank it.
    ''' </summary>
    Private mstrMessageDetail As String = ""
    Public Property StrMessageDetail() As String
        Get
            Return mstrMessageDetail
        End Get
        Set(ByVal Value As String)
            mstrMessageDetail = Value
        End Set
    End Property

    ''' <summary>
    ''' Resets only the general trace. The host, DAT and DO logs below are separate strings that
    ''' this method leaves untouched.
    ''' </summary>
    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The parameter has no declared type, so it is an Object and &amp; converts it to text. Each
    ''' entry ends in CRLF: AddToLog("A") followed by AddToLog("B") leaves "A", CRLF, "B", CRLF.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Used only by the price and alt-price imports, to unpack a downloaded .ZIP into the local
    ''' import folder.
    ''' </summary>
    Private mobjZipping As New ClsWinZip()

#Region " New"

    ''' <summary>
    ''' Clears the trace, records the construction, and increments the instance counter held on
    ''' ObjSettings. Nothing in this class decrements that counter.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsSELTAVOHostServer : New.")
            ObjSettings.intHostServerInstance += 1

        Catch ex As Exception
            ' A failure here is logged with a *** prefix instead of being rethrown, so the object
            ' is still constructed.
            AddToLog("***" & ex.Message)
        End Try
    End Sub

#End Region ' New

#Region " Events "

    ''' <summary>
    ''' Each import raises its matching event from a Finally block, so listeners are notified
    ''' whether the load succeeded or failed.
    ''' </summary>
    Public Event UpdateCustomerUI()
    Public Event UpdateClassUI()
    Public Event UpdateItemUI()
    Public Event UpdateScanUI()
    Public Event UpdatePriceUI()
    Public Event UpdateAltPriceUI()
    ''' <summary>
    ''' Relays the percentage reported by the FTP helper during transfers.
    ''' </summary>
    Public Event OnPercentDone(ByVal pint As Integer)

#End Region ' Events

#Region " Settings Classes "

    ''' <summary>
    ''' WithEvents lets the Handles clause below subscribe to the helper's progress. One helper
    ''' serves every method in this instance, so its StrError, StrDATLog and StrDOLog describe
    ''' whichever transfer ran last.
    ''' </summary>
    Private WithEvents MobjFTP As New ClsFTPUploadV6

    ''' <summary>
    ''' Passes the helper's value on unchanged to this class's listeners.
    ''' </summary>
    Private Sub MobjFTP_OnPercentDone(ByVal pint As Integer) Handles MobjFTP.OnPercentDone
        RaiseEvent OnPercentDone(pint)
    End Sub

#End Region ' Settings Classes

#Region " Test FTP Connect "

    ''' <summary>
    ''' Clears status and error, then asks the helper to connect. On failure the helper's own error
    ''' text is placed after the "Connection failed" prefix. An exception also gives False.
    ''' </summary>
    Public Function TestFTPConnection() As Boolean
        Try
            mstrMessage = ""
            mstrError = ""

            If MobjFTP.TestConnect() Then
                mstrMessage = "Connection success"
                Return True
            Else
                mstrError = "Connection failed : " & MobjFTP.StrError
                Return False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' First makes sure a local device file exists; that step also checks whether the device code
    ''' is already taken on the server. It then test-uploads the file to COPY. When
    ''' CreateLocalDeviceFile returns False, the upload is skipped, the result stays False, and the
    ''' message explains why.
    ''' </summary>
    Public Function TestRCVConnection() As Boolean
        Dim returnValue As Boolean = False
        Try
            mstrMessage = ""
            mstrError = ""

            If CreateLocalDeviceFile() Then
                ' The outcome rests only on the Boolean return. mstrError and mstrMessage are
                ' handed to the helper, and this method does not change them further.
                If MobjFTP.TestUpload(ObjSettings.StrRCVDataPathFile, ObjSettings.StrRCVDataFilename, "COPY", mstrError, mstrMessage, False) Then
                    returnValue = True
                Else
                    returnValue = False
                End If
            End If

        Catch ex As Exception
            mstrError = ex.Message
            returnValue = False
        End Try
        Return returnValue
    End Function

#End Region ' FTP Connect

#Region " Test FTP Upload "

    ''' <summary>
    ''' Creates the local test file and uploads it to COPY. Each failure is thrown into the Catch,
    ''' so every failing path ends with mstrError equal to the exception text.
    ''' </summary>
    Public Function TestFTPUpload() As Boolean
        Try
            mstrMessage = ""
            mstrMessageDetail = ""
            mstrError = ""

            ' An empty Then branch is this class's way of acting only when the call returns False.
            If CreateLocalTestFile() Then
            Else
                mstrError = "Could not create local test file."
                Throw New Exception(mstrError)
            End If

            If MobjFTP.TestUpload(ObjSettings.StrTestPathFile, ObjSettings.StrTestFile, "COPY", mstrError, mstrMessage, False) Then
                mstrMessage = "Test file was sent."
                Return True
            Else
                ' &= appends to whatever the helper left in mstrError, so the text reads as the
                ' helper's reason followed by this sentence. The Catch then stores the same text
                ' again.
                mstrError &= "Could not send local test file."
                ' Copied before the throw because the Catch does not touch mstrMessageDetail.
                mstrMessageDetail = MobjFTP.StrMessageDetail
                Throw New Exception(mstrError)
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' FTP Upload

#Region " Test FTP Download "

    ''' <summary>
    ''' A True return means the device data file was found on the server. CreateLocalDeviceFile
    ''' treats that as "this device code is in use".
    ''' </summary>
    Public Function TestFTPDownload() As Boolean
        Try
            mstrMessage = ""
            mstrError = ""

            If MobjFTP.TestDownload(ObjSettings.StrRCVDataPathFile, ObjSettings.StrRCVDataFilename, mstrError, mstrMessage, False) Then
                mstrMessage = "Test file was downloaded."
                Return True
            Else
                mstrError &= "Could not download test file."
                Throw New Exception(mstrError)
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' FTP Download

#Region " Create Local Test File "

    ''' <summary>
    ''' Creates the export folder if it is missing, then writes "test" to the test file only when
    ''' that file is absent. An existing file is kept as it is and the method still returns True.
    ''' The message collects one phrase per step taken.
    ''' </summary>
    Public Function CreateLocalTestFile() As Boolean
        Try
            mstrMessage = ""
            Dim strFileText As String
            If Directory.Exists(ObjSettings.StrLocalExportPath) Then
            Else
                mstrMessage &= "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
            End If
            If File.Exists(ObjSettings.StrTestPathFile) Then
                mstrMessage &= "File already exists so do nothing. "
            Else
                strFileText = "test"
                File.WriteAllText(ObjSettings.StrTestPathFile, strFileText)
                mstrMessage &= "Creating File. "
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

#End Region ' Create Local Test File

#Region " Delete Local Test File "

    ''' <summary>
    ''' Returns True whether or not the file existed; only an I/O exception gives False.
    ''' </summary>
    Public Function DeleteLocalTestFile() As Boolean
        Try
            mstrMessage = ""
            If File.Exists(ObjSettings.StrTestPathFile) Then
                File.Delete(ObjSettings.StrTestPathFile)
                mstrMessage = "Local test file deleted."
            Else
                mstrMessage = "Local test file doesn't exist."
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' Delete Test Local File

#Region " Create Local Received Device File"

    ''' <summary>
    ''' A local device file counts as success without asking the server. Otherwise a successful
    ''' server download means another device owns the code, so the method returns False. Only when
    ''' the server has no such file is a fresh record built from the settings and written locally.
    ''' </summary>
    Public Function CreateLocalDeviceFile() As Boolean
        Try
            mstrMessage = ""
            Dim strFileText As String
            If Directory.Exists(ObjSettings.StrLocalExportPath) Then
            Else
                Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
            End If

            If File.Exists(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename) Then
                mstrMessage = "Device Code test successful"
            Else
                ' TestFTPDownload resets mstrError. In the expected not-found case it leaves its
                ' failure text there even though this method goes on to return True, so callers
                ' should ignore mstrError after success.
                If TestFTPDownload() Then
                    mstrMessage = "This Device Code is not available. Select a different code and test again."
                    Return False
                End If
                ' The record text comes from the settings object, and WriteAllText creates or
                ' replaces the local file with it.
                strFileText = ObjSettings.CreateDeviceRecord()
                File.WriteAllText(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename, strFileText)
                mstrMessage = "Device Code test successful"
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' Create Local Local Received Device File

#Region " Activate Account "

    ''' <summary>
    ''' Label and unit permissions are switched off and saved before anything else, so they stay off
    ''' even if the download below fails. The identifiers on file then choose the mode. Each branch
    ''' downloads the device file, writes the activation note and upload, and deletes the local
    ''' copy.
    ''' </summary>
    Public Function ActivateAccount() As Boolean
        Try
            mstrMessage = ""

            ObjSettings.BlnAllowAutoLabels = False
            ObjSettings.BlnLabelPrinting = False

            ObjSettings.BlnAllowUnit1 = False
            ObjSettings.BlnAllowUnit2 = False
            ObjSettings.BlnAllowUnit3 = False
            ObjSettings.BlnAllowUnit4 = False

            ObjSettings.SaveModeSettings()

            ' Val reads the leading number, so "00123" gives 123 and passes. An empty or
            ' non-numeric value gives 0 and falls through to the salesman test.
            If Val(ObjSettings.StrCustNo) > 0 Then ' If they have a customer number (from INI file)

                If ObjSettings.BlnCorporateMode Then
                    ' Corporate mode uses index 2; otherwise a customer number gives index 1.
                    ObjSettings.IntModeIndex = 2
                Else
                    ObjSettings.IntModeIndex = 1 ' customer
                End If
                ' If the download fails, the method returns False with the mode index already
                ' changed in memory and the flags already saved.
                If DownloadDeviceFile() Then
                    ' The Boolean from the note writer is ignored here; a failed upload there only
                    ' produces an event-log warning.
                    WriteActivateMessageToDAT()
                    File.Delete(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename)
                Else
                    Return False
                End If

                ' Exit now, user does not need to log in because they have a project code already
                Return True

            ElseIf ObjSettings.StrSlsmnNo.Trim.Length = 0 Then
                ' Reached when there is no usable customer number and the salesman number is blank
                ' or whitespace.
                ObjSettings.IntModeIndex = 1 ' catalog (no customer yet)
                If DownloadDeviceFile() Then
                    WriteActivateMessageToDAT()
                    File.Delete(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename)
                    Return True
                Else
                    Return False
                End If

            Else
                ' Reached when there is no usable customer number but a salesman number is
                ' present.
                ObjSettings.IntModeIndex = 0 ' customer
                If DownloadDeviceFile() Then
                    WriteActivateMessageToDAT()
                    File.Delete(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename)
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes the same helper call and sets the same messages as TestFTPDownload. Activation and the
    ''' device tests call this, so a device file missing from the server stops them before anything
    ''' is written.
    ''' </summary>
    Public Function DownloadDeviceFile() As Boolean
        Try
            mstrMessage = ""
            mstrError = ""

            If MobjFTP.TestDownload(ObjSettings.StrRCVDataPathFile, ObjSettings.StrRCVDataFilename, mstrError, mstrMessage, False) Then
                mstrMessage = "Test file was downloaded."
                Return True
            Else
                mstrError &= "Could not download test file."
                Throw New Exception(mstrError)
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a note holding the time, the local app-data path and key fields, overwrites the
    ''' device file with it, and uploads the file to DEVICES. A failed upload only writes warning
    ''' 333 to the event log and the method still returns True; only an exception in the local write
    ''' gives False.
    ''' </summary>
    Public Function WriteActivateMessageToDAT() As Boolean
        Dim strOutLine As String = "Activated on "
        Try
            mstrMessage = ""
            ' Now() is turned into text using the current culture's date format.
            strOutLine &= "on " & Now() & vbCrLf
            strOutLine &= ".....by " & Application.LocalUserAppDataPath & vbCrLf
            ' The inner Try with an empty Catch means a failure here drops only the key lines. One
            ' such failure is PadLeft on a Nothing salesman number. The header lines are still
            ' written.
            Try
                Dim strKey As String = ""
                ' Pads the salesman number with zeros to six characters; longer values stay as
                ' they are. For example, "42" on machine PC1 for user USER1 gives
                ' "000042-PC1-USER1".
                strKey = ObjSettings.StrSlsmnNo.PadLeft(6, "0"c) & "-" & Environment.MachineName & "-" & Environment.UserName
                strOutLine &= ".....Key: " & strKey & vbCrLf
                strOutLine &= ".....Typ: " & ObjSettings.StrDistType & vbCrLf
                strOutLine &= ".....Mod: " & ObjSettings.StrLicenseType & vbCrLf
            Catch
            End Try

            ' WriteAllText replaces the downloaded contents entirely, so the uploaded file holds
            ' only this note.
            File.WriteAllText(ObjSettings.StrRCVDataPathFile, strOutLine)
            If UploadDeviceFile() Then

            Else
                ObjEvents.WriteToLog(333, "Account is active but upload test failed. " & mstrError, EventLogEntryType.Warning)
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends rather than overwrites. For message X the added text is "Message on &lt;time&gt;by
    ''' &lt;path&gt;", a line break, then "***X", with no closing line break. Upload failures become
    ''' event-log warning 333.
    ''' </summary>
    Public Function WriteMessageToDAT(ByVal pstrMessage As String) As Boolean
        Try

            Dim strOutLine As String = "Message "
            mstrMessage = ""
            strOutLine &= "on " & Now()
            strOutLine &= "by " & (Application.LocalUserAppDataPath) & vbCrLf
            strOutLine &= "***" & pstrMessage

            File.AppendAllText(ObjSettings.StrRCVDataPathFile, strOutLine)
            If UploadDeviceFile() Then

            Else
                ObjEvents.WriteToLog(333, "Problem with activation (" & mstrError & ")", EventLogEntryType.Warning)
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends StrRCVDataPathFile to the DEVICES folder after blanking all three status strings, so
    ''' the caller's message is replaced. On failure, mstrError ends with "Could not send file." and
    ''' the note writers pass that text to the event log.
    ''' </summary>
    Public Function UploadDeviceFile() As Boolean
        Try
            mstrMessage = ""
            mstrMessageDetail = ""
            mstrError = ""

            If MobjFTP.TestUpload(ObjSettings.StrRCVDataPathFile, ObjSettings.StrRCVDataFilename, "DEVICES", mstrError, mstrMessage, False) Then
                mstrMessage = "device file sent."
                Return True
            Else
                mstrError &= "Could not send file."
                Throw New Exception(mstrError)
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


#End Region ' Activate Account

#Region " INI - Restore Defaults "

    ''' <summary>
    ''' Restores the default settings; a failure there is only noted in the message and does not
    ''' stop the method. It then fetches and reads a settings file from the server. The result is
    ''' False if no file can be fetched or the file cannot be read.
    ''' </summary>
    Public Function InitializeINI() As Boolean
        ' On success ImportCustomerINIFile overwrites both values with the file it actually
        ' fetched, so ReadHostINIFile reads that file.
        Dim strRestorePath As String = ObjSettings.StrRCVINIPathFile
        Dim strRestoreFile As String = ObjSettings.StrRCVINIFilename
        Try
            mstrMessage = ""

            ' Restore defaults
            If ObjSettings.RestoreDefaultSettings() Then
                ' The message is built with &=, so the final text lists each step on its own line.
                mstrMessage &= "Restored defaults." & vbCrLf
            Else
                mstrMessage &= "Restored defaults failed." & vbCrLf
            End If

            ' If they are restoring defaults on a laptop with Host then 
            ' Import the DFCUST.INI file from DAT_IN (if INI file exists) to local DAT folder.
            If ImportCustomerINIFile(strRestorePath, strRestoreFile) Then
                If Not ObjSettings.ReadHostINIFile(strRestorePath, strRestoreFile) Then
                    mstrMessage &= "Problem reading settings file." & vbCrLf
                    Return False
                Else
                    mstrMessage &= "Updated from settings file." & vbCrLf
                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries the customer-specific file, then the general one. The ByRef outputs are set only on a
    ''' successful download, so after a False return the caller's values are unchanged.
    ''' </summary>
    Public Function ImportCustomerINIFile(ByRef pstrPath As String, ByRef pstrFile As String) As Boolean
        Try
            ' First check if their is a customer specific INI file.
            ' (Copied up by host from C:\Program Files\SELTAVO2000\DAT_OUT)
            If MobjFTP.TestDownload(ObjSettings.StrRCVINIPathFile, ObjSettings.StrRCVINIFilename, mstrError, mstrMessage, False) Then
                mstrMessage = "Downloaded customer specific settings. "
                pstrPath = ObjSettings.StrRCVINIPathFile
                pstrFile = ObjSettings.StrRCVINIFilename
            ElseIf MobjFTP.TestDownload(ObjSettings.StrRCVDefaultINIPathFile, ObjSettings.StrRCVDefaultINIFilename, mstrError, mstrMessage, False) Then
                ' Reached only after the customer-specific download failed. mstrError may still
                ' hold the text from that attempt.
                mstrMessage = "Downloaded general settings. "
                pstrPath = ObjSettings.StrRCVDefaultINIPathFile
                pstrFile = ObjSettings.StrRCVDefaultINIFilename
            Else
                Throw New Exception("Could not download settings, check with distributor. ")
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a settings-update note to the device file and uploads it. A failed upload becomes
    ''' event-log warning 343, and the method still returns True.
    ''' </summary>
    Public Function WriteINIMessageToDAT() As Boolean
        Dim strOutLine As String = "Settings updated from INI file on "

        Try
            mstrMessage = ""
            strOutLine &= " " & Now() & vbCrLf
            strOutLine &= ".....by " & Application.LocalUserAppDataPath & vbCrLf

            File.AppendAllText(ObjSettings.StrRCVDataPathFile, strOutLine)
            If UploadDeviceFile() Then
            Else
                ObjEvents.WriteToLog(343, "Settings not loaded from INI. " & mstrError, EventLogEntryType.Warning)
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' INI - Restore Defaults

#Region " Test Device Connection (CNN)"

    ''' <summary>
    ''' Downloads the device file, appends a test note and uploads it, then deletes the local copy.
    ''' If the download fails, the method returns False before anything is written.
    ''' </summary>
    Public Function TestDeviceCnn() As Boolean
        Try
            mstrMessage = ""

            If DownloadDeviceFile() Then
                ' The writer's Boolean is ignored; upload problems surface only as an event-log
                ' warning.
                WriteTestMessageToDAT()
                ' Removing the local copy means the next test starts again from the server's copy.
                File.Delete(ObjSettings.StrRCVDataPathFile)
            Else
                Return False
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends instead of overwriting, so the server copy gains one note for each successful test.
    ''' A failed upload gives warning 343 and still returns True.
    ''' </summary>
    Public Function WriteTestMessageToDAT() As Boolean
        Dim strOutLine As String = "Test file sent "
        Try
            mstrMessage = ""
            strOutLine &= "on " & Now() & vbCrLf
            strOutLine &= ".....by " & Application.LocalUserAppDataPath & vbCrLf

            File.AppendAllText(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename, strOutLine)
            If UploadDeviceFile() Then
            Else
                ObjEvents.WriteToLog(343, "Test file could not be sent. " & mstrError, EventLogEntryType.Warning)
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' Test Device Connection (CNN)

#Region " Test Device Connection (SEND)"

    ''' <summary>
    ''' Follows the same steps as TestDeviceCnn, but writes an "Orders sent" note instead of a test
    ''' note.
    ''' </summary>
    Public Function TestDeviceCnnForSend() As Boolean
        Try
            mstrMessage = ""

            If DownloadDeviceFile() Then
                WriteSendMessageToDAT()
                File.Delete(ObjSettings.StrRCVDataPathFile)
            Else
                Return False
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends an "Orders sent" note and uploads. A failed upload gives warning 343 and the method
    ''' still returns True.
    ''' </summary>
    Public Function WriteSendMessageToDAT() As Boolean
        Dim strOutLine As String = "Orders sent "
        Try
            mstrMessage = ""
            strOutLine &= "on " & Now() & vbCrLf
            strOutLine &= ".....by " & Application.LocalUserAppDataPath & vbCrLf

            File.AppendAllText(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVDataFilename, strOutLine)
            If UploadDeviceFile() Then
            Else
                ObjEvents.WriteToLog(343, "Orders could not be sent. " & mstrError, EventLogEntryType.Warning)
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' Test Device Connection (SEND)

#Region " Import DAT Files "

    ''' <summary>
    ''' Collects step failures that do not stop an import: cleanup exceptions and table clear or
    ''' load failures. Nothing in this class resets it, so it grows across calls.
    ''' </summary>
    Private mstrHostLog As String = ""
    Public ReadOnly Property StrHostLog() As String
        Get
            Return mstrHostLog
        End Get
    End Property

    ''' <summary>
    ''' Each import's Finally block appends the helper's StrDATLog here, and ImportAllDATFiles adds
    ''' any exception text. This class never resets it.
    ''' </summary>
    Private mstrDATLog As String = ""
    Public ReadOnly Property StrDATLog() As String
        Get
            Return mstrDATLog
        End Get
    End Property

    ''' <summary>
    ''' Runs the selected imports in a fixed order: customers, items, classes, scans, prices. Each
    ''' import catches its own errors and its Boolean is ignored, so the result is False only when
    ''' an exception escapes one of them. The IsFileOutOfDate call in ImportCustomerFile is one
    ''' place where that can happen. Alt prices are not part of this run.
    ''' </summary>
    Public Function ImportAllDATFiles(ByVal pblnCusts As Boolean, ByVal pblnItems As Boolean, ByVal pblnClasses As Boolean, ByVal pblnScans As Boolean, ByVal pblnPrice As Boolean) As Boolean
        Try
            If pblnCusts Then ImportCustomerFile()
            If pblnItems Then ImportItemFile()
            If pblnClasses Then ImportClassFile()
            If pblnScans Then ImportScanFile()
            If pblnPrice Then ImportPriceFile()
        Catch ex As Exception
            mstrError = ex.Message
            mstrDATLog &= mstrError & vbCrLf
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Customer import: reset the in-memory collection, download the file, clear the table, then
    ''' load it. The out-of-date check runs first, outside any Try, and its result is not used.
    ''' </summary>
    Public Function ImportCustomerFile() As Boolean

        ' Update database file info. Will delete data from tables if files have changed.
        ' Checks all files - will reload if file is newer than date in table or 
        ' if there is no date recorded in table.
        modDEPGlobals.ObjSettings.ObjDatabase.IsFileOutOfDate(modDEPGlobals.ObjSettings.StrCustFile)

        ' Clean up memory
        Try
            ' If ObjCusts is Nothing, Cleanup throws, the two lines below are skipped and the
            ' collection stays Nothing. The Catch logs this and the import carries on.
            ObjSettings.ObjCusts.Cleanup()
            ObjSettings.ObjCusts = Nothing
            ObjSettings.ObjCusts = New ClsDEPCustomers
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        ' Download files.
        Try
            mstrMessage = ""
            mstrError = ""

            ' Across this class the six flags select, in order: customers, items, classes, scans,
            ' prices, alt prices. Only the first is set here.
            If MobjFTP.DownloadDATFiles(True, False, False, False, False, False) Then
                mstrMessage = "Downloaded customer file. "
            Else
                ' The helper's transfer log becomes the exception text, so after a failed download
                ' mstrError holds that log.
                Throw New Exception(MobjFTP.StrDATLog)
            End If

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearCustomers() Then
            Else
                ' A failed clear is only logged, and the load below still runs on top of whatever
                ' rows remain.
                mstrHostLog &= "Could not clear customer table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadCustomersFromFile(ObjSettings.StrCustomerPathFile) Then
            Else
                ' A failed load is only logged; the method still returns True.
                mstrHostLog &= "Could not load customer table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            ' Runs on success and on failure, so the transfer log is appended either way. After a
            ' failed download the same text is also in mstrError.
            mstrDATLog &= MobjFTP.StrDATLog
            ' Raised even after a failure so listeners can refresh from whatever the table now
            ' holds.
            RaiseEvent UpdateCustomerUI()
        End Try
    End Function

    ''' <summary>
    ''' Performs the same steps as ImportCustomerFile without the download. It loads whatever file
    ''' is already at StrCustomerPathFile and sets the same status text as the downloading version.
    ''' </summary>
    Public Function ImportCustomerFileNoDL() As Boolean

        ' Update database file info. Will delete data from tables if files have changed.
        ' Checks all files - will reload if file is newer than date in table or 
        ' if there is no date recorded in table.
        modDEPGlobals.ObjSettings.ObjDatabase.IsFileOutOfDate(modDEPGlobals.ObjSettings.StrCustFile)

        ' Clean up memory
        Try
            ObjSettings.ObjCusts.Cleanup()
            ObjSettings.ObjCusts = Nothing
            ObjSettings.ObjCusts = New ClsDEPCustomers
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        Try
            mstrMessage = ""
            mstrError = ""

            mstrMessage = "Downloaded customer file. "

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearCustomers() Then
            Else
                mstrHostLog &= "Could not clear customer table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadCustomersFromFile(ObjSettings.StrCustomerPathFile) Then
            Else
                mstrHostLog &= "Could not load customer table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            ' The FTP helper is not used here, so no DAT log is appended.
            RaiseEvent UpdateCustomerUI()
        End Try
    End Function

    ''' <summary>
    ''' Class import, using the third download flag; otherwise it follows the customer pattern.
    ''' </summary>
    Public Function ImportClassFile() As Boolean

        ' Clean up memory
        Try
            ObjSettings.ObjClasses.Cleanup()
            ObjSettings.ObjClasses = Nothing
            ObjSettings.ObjClasses = New ClsDEPClasses
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        ' Download files.
        Try
            mstrMessage = ""
            mstrError = ""

            If MobjFTP.DownloadDATFiles(False, False, True, False, False, False) Then
                mstrMessage = "Downloaded Class file. "
            Else
                Throw New Exception(MobjFTP.StrDATLog)
            End If

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearClasses() Then
            Else
                mstrHostLog &= "Could not clear Classes table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadClassesFromFile(ObjSettings.StrClassPathFile) Then
            Else
                mstrHostLog &= "Could not load Classes table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            mstrDATLog &= MobjFTP.StrDATLog
            RaiseEvent UpdateClassUI()
        End Try
    End Function

    ''' <summary>
    ''' Differs from ImportClassFile in one step: once the class table is loaded, it removes items
    ''' in excluded categories. A failed removal is only logged.
    ''' </summary>
    Public Function ImportClassFileNoDL() As Boolean
        ' Clean up memory
        Try
            ObjSettings.ObjClasses.Cleanup()
            ObjSettings.ObjClasses = Nothing
            ObjSettings.ObjClasses = New ClsDEPClasses
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        Try
            mstrMessage = ""
            mstrError = ""
            mstrMessage = "Downloaded Class file. "

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearClasses() Then
            Else
                mstrHostLog &= "Could not clear Classes table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadClassesFromFile(ObjSettings.StrClassPathFile) Then
            Else
                mstrHostLog &= "Could not load Classes table. " & vbCrLf
            End If

            ' Remove items in excluded categories

            If ObjSettings.ObjDatabase.RemoveItemsInExcludedCategories() Then
            Else
                mstrHostLog &= "Could not remove excluded categories. " & vbCrLf
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            RaiseEvent UpdateClassUI()
        End Try
    End Function

    ' Items
    Public Function ImportItemFile() As Boolean
        ' Item import, using the second download flag; otherwise it follows the customer pattern.
        Dim FILEITEMDAT As String = "ITEMS.DAT"
        Dim strPathFILEITEMDAT As String

        ' Clean up memory
        Try
            ObjSettings.ObjItems.Cleanup()
            ' Unlike the other imports, the item collection is left as Nothing after cleanup, and
            ' nothing in this class creates a new one.
            ObjSettings.ObjItems = Nothing
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        ' Download files.
        Try
            mstrMessage = ""
            mstrError = ""

            strPathFILEITEMDAT = ObjSettings.StrLocalImportPath & gstrPathSep & ObjSettings.StrImportItemFile & ObjSettings.StrImportItemFileExt 'ITEMS.DAT
            FILEITEMDAT = ObjSettings.StrImportItemFile & ObjSettings.StrImportItemFileExt 'ITEMS.DAT

            If MobjFTP.DownloadDATFiles(False, True, False, False, False, False) Then
                mstrMessage = "Downloaded Item file. "
            Else
                Throw New Exception(MobjFTP.StrDATLog)
            End If

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearItems() Then
            Else
                mstrHostLog &= "Could not clear items table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadItemsFromFile(ObjSettings.StrItemPathFile) Then
            Else
                mstrHostLog &= "Could not load items table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            mstrDATLog &= MobjFTP.StrDATLog
            RaiseEvent UpdateItemUI()
        End Try
    End Function

    ''' <summary>
    ''' Performs the same steps as ImportItemFile without the download, loading the file already at
    ''' StrItemPathFile.
    ''' </summary>
    Public Function ImportItemFileNoDL() As Boolean
        Dim FILEITEMDAT As String = "ITEMS.DAT"
        Dim strPathFILEITEMDAT As String

        ' Clean up memory
        Try
            ObjSettings.ObjItems.Cleanup()
            ObjSettings.ObjItems = Nothing
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        Try
            mstrMessage = ""
            mstrError = ""

            strPathFILEITEMDAT = ObjSettings.StrLocalImportPath & gstrPathSep & ObjSettings.StrImportItemFile & ObjSettings.StrImportItemFileExt 'ITEMS.DAT
            FILEITEMDAT = ObjSettings.StrImportItemFile & ObjSettings.StrImportItemFileExt 'ITEMS.DAT

            mstrMessage = "Downloaded Item file. "

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearItems() Then
            Else
                mstrHostLog &= "Could not clear items table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadItemsFromFile(ObjSettings.StrItemPathFile) Then
            Else
                mstrHostLog &= "Could not load items table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            RaiseEvent UpdateItemUI()
        End Try
    End Function

    ' Scans
    Public Function ImportScanFile() As Boolean

        ' Clean up memory
        Try
            ' The scan collection is replaced with a new ClsDEPUpcs instance. The download uses
            ' the fourth flag.
            ObjSettings.ObjScans.Cleanup()
            ObjSettings.ObjScans = Nothing
            ObjSettings.ObjScans = New ClsDEPUpcs
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        ' Download files.
        Try
            mstrMessage = ""
            mstrError = ""

            If MobjFTP.DownloadDATFiles(False, False, False, True, False, False) Then
                mstrMessage = "Downloaded Scan file. "
            Else
                Throw New Exception(MobjFTP.StrDATLog)
            End If

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearScans() Then
            Else
                mstrHostLog &= "Could not clear Scan table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadScansFromFile(ObjSettings.StrScanPathFile) Then
            Else
                mstrHostLog &= "Could not load Scan table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            mstrDATLog &= MobjFTP.StrDATLog
            RaiseEvent UpdateScanUI()
        End Try
    End Function

    ''' <summary>
    ''' Performs the same steps as ImportScanFile without the download, loading the file already at
    ''' StrScanPathFile.
    ''' </summary>
    Public Function ImportScanFileNoDL() As Boolean

        ' Clean up memory
        Try
            ObjSettings.ObjScans.Cleanup()
            ObjSettings.ObjScans = Nothing
            ObjSettings.ObjScans = New ClsDEPUpcs
        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        Try
            mstrMessage = ""
            mstrError = ""

            mstrMessage = "Downloaded Scan file. "

            ' Clear db tables
            If ObjSettings.ObjDatabase.ClearScans() Then
            Else
                mstrHostLog &= "Could not clear Scan table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjDatabase.LoadScansFromFile(ObjSettings.StrScanPathFile) Then
            Else
                mstrHostLog &= "Could not load Scan table. " & vbCrLf
            End If

            ' Raise Event to update UI
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            RaiseEvent UpdateScanUI()
        End Try
    End Function

    ' Prices
    Public Function ImportPriceFile() As Boolean

        ' The Boolean returned records only whether a price file was obtained: either a zip that
        ' unpacked, or a second plain download. Clear and load failures are only logged. The table
        ' is cleared only when it already holds lines.
        Dim returnValue As Boolean = False
        ' Clean up memory
        Try
            ObjSettings.ObjPrice.Cleanup()
            ObjSettings.ObjPrice = Nothing
            ObjSettings.ObjPrice = New ClsDEPPrice

        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        ' Download files.

        Try
            Dim blnZipped As Boolean
            Dim pstrZipFile As String
            Dim pstrPathZipFile As String

            mstrMessage = ""
            mstrError = ""

            blnZipped = ObjSettings.BlnZipCALRODORFiles
            pstrZipFile = ObjSettings.StrPriceFilename
            ' The zip name comes from the price filename: "PRICES.PRC" becomes "PRICES.ZIP",
            ' joined to the import path with the separator. Replace is case-sensitive, so
            ' "prices.prc" would be left unchanged.
            pstrZipFile = pstrZipFile.Replace(".PRC", ".ZIP") 'PRICES.PRC to PRICES.ZIP
            pstrPathZipFile = ObjSettings.StrLocalImportPath & gstrPathSep & pstrZipFile

            ' The fifth flag selects the price file. Success here is followed by an attempt to
            ' unpack the zip into the import folder.
            If MobjFTP.DownloadDATFiles(False, False, False, False, True, False) Then

                If mobjZipping.UnzipFile(pstrPathZipFile, ObjSettings.StrLocalImportPath) Then
                    mstrHostLog &= "Downloaded and Unzipped Price file. " & vbCrLf
                    ' The zip is deleted only after a successful unpack. A failed delete goes only
                    ' to the general trace through AddToLog.
                    If ObjSettings.ObjDatabase.DeleteFile(pstrPathZipFile) Then
                        AddToLog("Deleted zipped price file")
                    Else
                        AddToLog("*** Could not delete zipped price file")
                    End If
                    returnValue = True
                Else
                    ' A download whose zip fails to unpack counts as not obtained, which sends
                    ' control into the second attempt below.
                    mstrHostLog &= "Downloaded Zipped Price file. " & vbCrLf
                    returnValue = False
                End If

            Else
                mstrHostLog &= "Could not download zipped Price file." & mstrError & vbCrLf
                returnValue = False
            End If

            If returnValue = False Then
                ' The second attempt repeats exactly the same helper call as the first and is not
                ' followed by unpacking. Its success alone sets the result to True.
                If MobjFTP.DownloadDATFiles(False, False, False, False, True, False) Then
                    mstrHostLog &= "Downloaded Price file. " & vbCrLf
                    returnValue = True
                Else
                    mstrHostLog &= "Could not download Price file. " & vbCrLf
                    mstrError = MobjFTP.StrDATLog
                    returnValue = False
                End If
            End If

            ' only clear if in table, this solves a problem where you add a price file where there wasn't one before
            ' in the build process and need to clear.
            If ObjSettings.ObjDatabase.LoadPriceCountFromDB() AndAlso ObjSettings.ObjDatabase.IntPriceLines > 0 Then
                ' Clear db tables
                If ObjSettings.ObjPrice.ClearPrices() Then
                Else
                    ' Skipped when the count cannot be read or the table is empty. For example,
                    ' with 0 price lines the code goes straight to the load.
                    mstrHostLog &= "Could not clear price table. " & vbCrLf
                End If
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjPrice.LoadPricesFromFile() Then
            Else
                ' The load runs even when no file was obtained, and its failure is only logged.
                mstrHostLog &= "Could not load price table. " & vbCrLf
            End If

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            mstrDATLog &= MobjFTP.StrDATLog
            RaiseEvent UpdatePriceUI()
        End Try
        ' Reached only when no exception occurred, and then returns the download-stage result.
        Return returnValue
    End Function

    ''' <summary>
    ''' Unlike the downloading version, a failed load here returns False; True is set only after a
    ''' successful load.
    ''' </summary>
    Public Function ImportPriceFileNoDL() As Boolean

        Dim returnValue As Boolean = False
        ' Clean up memory
        Try
            ObjSettings.ObjPrice.Cleanup()
            ObjSettings.ObjPrice = Nothing
            ObjSettings.ObjPrice = New ClsDEPPrice

        Catch ex As Exception
            mstrError = ex.Message
            mstrHostLog &= mstrError & vbCrLf
        End Try

        Try
            mstrMessage = ""
            mstrError = ""

            mstrMessage = "Downloaded Price file. "

            ' only clear if in table, this solves a problem where you add a price file where there wasn't one before
            ' in the build process and need to clear.
            If ObjSettings.ObjDatabase.LoadPriceCountFromDB() AndAlso ObjSettings.ObjDatabase.IntPriceLines > 0 Then
                ' Clear db tables
                If ObjSettings.ObjPrice.ClearPrices() Then
                Else
                    mstrHostLog &= "Could not clear price table. " & vbCrLf
                End If
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjPrice.LoadPricesFromFile() Then
            Else
                mstrHostLog &= "Could not load price table. " & vbCrLf
                returnValue = False

                ' Returning inside Try still runs Finally, so UpdatePriceUI is raised on this path
                ' too.
                Return False
            End If

            returnValue = True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        Finally
            RaiseEvent UpdatePriceUI()
        End Try
        Return returnValue
    End Function

    ' Alt Prices
    Public Function ImportAltPriceFile() As Boolean

        ' A blank alt-price filename returns False at once. Finally still runs, raising the event
        ' and appending whatever DAT log the helper holds from its previous transfer.
        Dim blnStatus As Boolean = False

        Try
            mstrMessage = ""
            mstrError = ""

            If ObjSettings.StrAltPriceFilename.Trim.Length = 0 Then
                Return False
            End If

            ' Set to 1, which VB treats as True in the If below, so the zipped attempt runs on
            ' every call that gets this far.
            Dim blnZipped As Integer
            Dim pstrZipFile As String
            Dim pstrPathZipFile As String

            blnZipped = 1
            pstrZipFile = ObjSettings.StrAltPriceFilename
            pstrZipFile = pstrZipFile.Replace(".PRC", ".ZIP") 'PRICES.PRC to PRICES.ZIP
            pstrPathZipFile = ObjSettings.StrLocalImportPath & gstrPathSep & pstrZipFile

            If blnZipped Then

                ' The sixth flag selects the alt-price file. The zip is unpacked into the import
                ' folder, and the zip file itself is not deleted here.
                If MobjFTP.DownloadDATFiles(False, False, False, False, False, True) Then

                    If mobjZipping.UnzipFile(pstrPathZipFile, ObjSettings.StrLocalImportPath) Then
                        mstrMessage = "Downloaded and Unzipped Alt Price file. "
                        mstrHostLog &= "Downloaded and Unzipped Alt Price file. " & vbCrLf
                        blnStatus = True
                    Else
                        mstrMessage = "Downloaded zipped Alt Price file. "
                        mstrHostLog &= "Downloaded Zipped Alt Price file. " & vbCrLf
                        blnStatus = False
                    End If

                Else
                    mstrMessage = "Could not download zipped Alt Price file."
                    mstrHostLog &= "Could not download zipped Alt Price file." & mstrError & vbCrLf
                    blnStatus = False
                End If

            End If

            ' Runs the same download again when the zip step did not succeed, with no unpacking
            ' afterwards.
            If blnStatus = False Then
                If MobjFTP.DownloadDATFiles(False, False, False, False, False, True) Then
                    mstrMessage = "Downloaded Alt Price file. "
                    mstrHostLog &= "Downloaded Alt Price file. " & vbCrLf
                    blnStatus = True
                Else
                    mstrMessage = "Could not download Alt Price file. "
                    mstrHostLog &= "Could not download Alt Price file. " & vbCrLf
                    mstrError = MobjFTP.StrDATLog
                    blnStatus = False
                End If
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjPrice.LoadPricesFromAltFile() Then
            Else
                ' A failed load changes the message and the host log but not blnStatus, which
                ' reflects only the download.
                mstrMessage = "Could not load price table. "
                mstrHostLog &= "Could not load price table. " & vbCrLf
            End If

        Catch ex As Exception
            mstrError = ex.Message
            blnStatus = False
        Finally
            mstrDATLog &= MobjFTP.StrDATLog
            RaiseEvent UpdateAltPriceUI()
        End Try
        Return blnStatus
    End Function

    ''' <summary>
    ''' Loads the alt-price file already on disk. It returns False only for a blank alt filename or
    ''' an exception; a failed load is logged and the result is still True.
    ''' </summary>
    Public Function ImportAltPriceFileNoDL() As Boolean

        Dim blnStatus As Boolean = False

        Try
            mstrMessage = ""
            mstrError = ""

            If ObjSettings.StrAltPriceFilename.Trim.Length = 0 Then
                Return False
            End If

            mstrMessage = "Downloaded Alt Price file. "

            ' Load into sqlite tables
            If ObjSettings.ObjPrice.LoadPricesFromAltFile() Then
            Else
                mstrHostLog &= "Could not load price table. " & vbCrLf
            End If

            blnStatus = True

        Catch ex As Exception
            mstrError = ex.Message
            blnStatus = False
        Finally
            RaiseEvent UpdateAltPriceUI()
        End Try
        Return blnStatus
    End Function

#End Region ' Import DAT Files

#Region " Import DO (SF) Files "

    ''' <summary>
    ''' The transfer log of the last office download. Starts as Nothing, not "". VB's &amp; treats
    ''' Nothing as empty, but calling .Length on it would throw.
    ''' </summary>
    Private mstrDOLog As String
    ''' <summary>
    ''' Each DO import replaces this with the helper's StrDOLog rather than appending to it, so it
    ''' holds only the latest transfer.
    ''' </summary>
    Public Property StrDOLog() As String
        Get
            Return mstrDOLog
        End Get
        Set(value As String)
            mstrDOLog = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning to the function name sets the return value, so the result is whatever
    ''' DownloadDOOGReport returned. UpdateFileInfo runs either way; an exception there turns the
    ''' result into False.
    ''' </summary>
    Public Function ImportDOOGFile() As Boolean

        Try
            mstrMessage = ""
            mstrError = ""

            ImportDOOGFile = MobjFTP.DownloadDOOGReport()
            mstrDOLog = MobjFTP.StrDOLog

            ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrDOOGFilename)

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The result is the download outcome. The table is still cleared and reloaded after a failed
    ''' download, from whatever hot-list file is on disk, and file info is recorded afterwards.
    ''' </summary>
    Public Function ImportDOHotListFiles() As Boolean

        Try
            mstrMessage = ""
            mstrError = ""

            ImportDOHotListFiles = MobjFTP.DownloadDOHotListReport()
            mstrDOLog = MobjFTP.StrDOLog

            ' Clean up memory
            Try
                ' This nested Try keeps a cleanup failure from stopping the clear and reload.
                ObjSettings.ObjHotList.Cleanup()
                ObjSettings.ObjHotList = Nothing
                ObjSettings.ObjHotList = New ClsDEPHotList
            Catch ex As Exception
                mstrError = ex.Message
                mstrHostLog &= mstrError & vbCrLf
            End Try

            ' Clear db tables
            If ObjSettings.ObjHotList.ClearHotListTable() Then
            Else
                mstrHostLog &= "Could not clear hot list table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjHotList.LoadHotListFromFile() Then
            Else
                mstrHostLog &= "Could not load hot list table. " & vbCrLf
            End If

            ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrDOHotListFilename)


        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The clearing rule depends on the mode. Modes 0 and 1 clear history only when the database
    ''' records more than 0 lines for the DOSR file; any other mode, such as 2 from corporate
    ''' activation, always clears. For example, mode 1 with 0 recorded lines keeps the old rows and
    ''' loads on top of them.
    ''' </summary>
    Public Function ImportDOCustHistoryFiles() As Boolean

        Try
            mstrMessage = ""
            mstrError = ""

            ImportDOCustHistoryFiles = MobjFTP.DownloadDOCustHistoryReport()
            mstrDOLog = MobjFTP.StrDOLog

            ' Clean up memory
            Try
                ObjSettings.ObjCustHistory.Cleanup()
                ObjSettings.ObjCustHistory = Nothing
                ObjSettings.ObjCustHistory = New ClsDEPCustHistory
            Catch ex As Exception
                mstrError = ex.Message
                mstrHostLog &= mstrError & vbCrLf
            End Try

            ' Clear db tables
            If ObjSettings.IntModeIndex = 0 Then
                If ObjSettings.ObjDatabase.ObjFile(ObjSettings.StrDOSRFilename).IntLines > 0 Then
                    If ObjSettings.ObjCustHistory.ClearCustHistory() Then
                    Else
                        mstrHostLog &= "Could not clear CustHistory table. " & vbCrLf
                    End If
                End If
            ElseIf ObjSettings.IntModeIndex = 1 Then
                If ObjSettings.ObjDatabase.ObjFile(ObjSettings.StrDOSRFilename).IntLines > 0 Then
                    If ObjSettings.ObjCustHistory.ClearCustHistory() Then
                    Else
                        mstrHostLog &= "Could not clear CustHistory table. " & vbCrLf
                    End If
                End If
            Else
                If ObjSettings.ObjCustHistory.ClearCustHistory() Then
                Else
                    mstrHostLog &= "Could not clear CustHistory table. " & vbCrLf
                End If
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjCustHistory.LoadCustHistoryFromFile2() Then
            Else
                mstrHostLog &= "Could not load CustHistory table. " & vbCrLf
            End If

            ' The alt history loads after the main history. Each load failure is only logged.
            If ObjSettings.ObjCustHistory.LoadAltCustHistoryFromFile() Then
            Else
                mstrHostLog &= "Could not load Alt CustHistory table. " & vbCrLf
            End If


            ' Runs after both loads, so it applies to rows from both history files.
            If ObjSettings.ObjCustHistory.DeleteDiscontinuedItems() Then
            Else
                mstrHostLog &= "Could not remove discontinued items from history table. " & vbCrLf
            End If

            ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrDOSRFilename)

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private mstrDOSRLog As String = ""
    Public Property StrDOSRLog() As String
        Get
            Return mstrDOSRLog
        End Get
        Set(value As String)
            mstrDOSRLog = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the hot-list import: the result is the download outcome, and clear, load and
    ''' file-info steps run regardless of it.
    ''' </summary>
    Public Function ImportDOVoidFiles() As Boolean

        Try
            mstrMessage = ""
            mstrError = ""

            ImportDOVoidFiles = MobjFTP.DownloadDOVoidsReport()
            mstrDOLog = MobjFTP.StrDOLog

            ' Clean up memory
            Try
                ObjSettings.ObjVoids.Cleanup()
                ObjSettings.ObjVoids = Nothing
                ObjSettings.ObjVoids = New ClsDEPVoids
            Catch ex As Exception
                mstrError = ex.Message
                mstrHostLog &= mstrError & vbCrLf
            End Try

            ' Clear db tables
            If ObjSettings.ObjVoids.ClearVoidsTable() Then
            Else
                mstrHostLog &= "Could not clear Voids table. " & vbCrLf
            End If

            ' Load into sqlite tables
            If ObjSettings.ObjVoids.LoadVoidsFromFile() Then
            Else
                mstrHostLog &= "Could not load Voids table. " & vbCrLf
            End If

            ObjSettings.ObjDatabase.UpdateFileInfo(ObjSettings.StrDOVoidsFilename)

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region ' Import DO (SF) Files

#Region " Export RCV Files "

    ''' <summary>
    ''' Create, send and archive must run in this order, and each failure throws with the step's
    ''' mstrError attached. The send step's message is saved before MoveLocalRCVFile blanks
    ''' mstrMessage, then restored. That lets the caller see "Uploaded file." or the
    ''' could-not-delete note instead of the archive step's text.
    ''' </summary>
    Public Function ExportOrders() As Boolean
        Try
            Dim tstrMessage As String = ""
            mstrMessage = ""

            If CreateLocalRCVFile() Then
            Else
                Throw New Exception("Could not create local RCV file. " & mstrError)
            End If

            If SendLocalRCVFile() Then
            Else
                Throw New Exception("Could not send file. " & mstrError)
            End If

            If mstrMessage.Length > 0 Then tstrMessage = mstrMessage
            If MoveLocalRCVFile() Then
            Else
                Throw New Exception("Sent but could not save to history. " & mstrError)
            End If

            mstrMessage = tstrMessage

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any earlier file is deleted, so the method always ends with a zero-length RCV file in the
    ''' export folder.
    ''' </summary>
    Public Function CreateLocalRCVFile() As Boolean
        Try
            mstrMessage = ""
            Dim strFileText As String
            If Directory.Exists(ObjSettings.StrLocalExportPath) Then
            Else
                mstrMessage &= "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
            End If

            If File.Exists(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename) Then
                mstrMessage &= "File exists so delete it. "
                File.Delete(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename)
            End If

            strFileText = ""
            File.WriteAllText(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename, strFileText)
            mstrMessage &= "Create an empty file. "

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries the upload to IN twice. If only the second try succeeds, mstrMessage keeps whatever
    ''' the helper left instead of "Uploaded file.". Once the file is sent, a failed local delete
    ''' still returns True, with the path and reason in the message.
    ''' </summary>
    Public Function SendLocalRCVFile() As Boolean
        Try
            mstrMessage = ""
            mstrError = ""

            Dim strLocalPathFile As String = ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename
            Dim strLocalFile As String = ObjSettings.StrRCVFilename

            If MobjFTP.TestUpload(strLocalPathFile, strLocalFile, "IN", mstrError, mstrMessage, False) Then
                mstrMessage = "Uploaded file. "
            ElseIf MobjFTP.TestUpload(strLocalPathFile, strLocalFile, "IN", mstrError, mstrMessage, False) Then
            Else
                Throw New Exception("Could not send file : " & mstrError)
            End If

            Try
                File.Delete(strLocalPathFile)
            Catch ex As Exception
                mstrMessage = "Order has been sent but couldn't be deleted. " & "file:(" & strLocalPathFile & ") " & ex.Message
                Return True
            End Try

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the save folder if needed, then moves every file matching S*.ORD from the export
    ''' folder into it. For example, S0001.ORD is moved and ORDER.ORD is not. With no matching files
    ''' the loop does nothing and the method returns True.
    ''' </summary>
    Public Function MoveLocalRCVFile() As Boolean
        Try
            mstrMessage = ""

            If Directory.Exists(ObjSettings.StrLocalSavePath) Then
            Else
                mstrMessage &= "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrLocalSavePath)
            End If

            Dim strDestinationFile As String = ""

            ' Get all files named S*.ORD in export directory
            Try
                Dim di As New DirectoryInfo(ObjSettings.StrLocalExportPath)
                Dim aryFi As FileInfo() = di.GetFiles("S*.ORD")
                Dim fi As FileInfo
                For Each fi In aryFi
                    strDestinationFile = ObjSettings.StrLocalSavePath & gstrPathSep & fi.Name
                    ' An existing file of the same name is deleted first, because FileInfo.MoveTo
                    ' throws when the destination already exists.
                    If File.Exists(strDestinationFile) Then File.Delete(strDestinationFile)
                    fi.MoveTo(strDestinationFile)
                Next
            Catch ex As Exception
                ' A failure partway through the loop leaves the remaining order files in the
                ' export folder. The method returns False so the caller reports that the sent
                ' order was not saved.
                mstrError = "Order has been sent but couldn't be saved. " & ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region ' Export RCV Files


End Class
