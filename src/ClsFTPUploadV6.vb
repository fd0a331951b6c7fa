' Wraps one ClsWinSCPvb client to move files between this machine and a host described by the
' global ObjSettings. Each public entry point creates the client if it is missing and calls
' InternalFTPSetup to copy host, account, passive mode and port onto it. It then builds remote
' paths, under the upper-cased CALRODOR folder for data and test files or under the DO folder for
' reports, and calls GetFile, MGetFiles, PutFile or DeleteRemoteFile. The DO report methods first
' clear matching local files. They then try a zip, unzipped with ClsWinZip, and fall back to plain
' files when the zip download fails. Every Sub and Function catches its own exceptions, storing
' the text in mstrError and returning False, and reports progress through StrMessage,
' StrMessageDetail and the DAT, DO and DO SR log strings.
Imports System.IO
Imports WinSCP


Public Class ClsFTPUploadV6

    Dim mstrFTPMethod As String = "WinSCP"

    ''' <summary>
    ''' The one client shared by every transfer of this instance. Entry points that call
    ''' InternalFTPSetup overwrite its connection settings before use, and its StrLog is copied into
    ''' the message fields after each transfer.
    ''' </summary>
    Private WithEvents Mftp As New ClsWinSCPvb


    Public Event OnPercentDone(pint As Integer)
    Public mintPercent As Integer = 0

    ''' <summary>
    ''' Holds the text of the most recent caught exception. Only the four Test methods clear it
    ''' first, so a successful call to any other method can leave an older message here.
    ''' </summary>
    Dim mstrError As String = ""
    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property


    ''' <summary>
    ''' Progress text appended by InternalFTPSetup, UploadFile, DownloadFile and DeleteFile. Only
    ''' the Test methods reset it, so across other calls it keeps growing.
    ''' </summary>
    Dim mstrMessage As String = ""
    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(value As String)
            mstrMessage = value
        End Set
    End Property


    ''' <summary>
    ''' Kept apart from the message fields. Only New, ClearLog, AddToLog and the failure path of
    ''' TestConnect touch it.
    ''' </summary>
    Dim mstrLog As String = ""
    Public Property StrLog As String
        Get
            Return mstrLog
        End Get
        Set(value As String)
            mstrLog = value
        End Set
    End Property


    ''' <summary>
    ''' Receives the client's StrLog after a transfer. DownloadFile and DeleteFile replace its
    ''' contents, while UploadFile appends to them.
    ''' </summary>
    Dim mstrMessageDetail As String = ""
    Public Property StrMessageDetail As String
        Get
            Return mstrMessageDetail
        End Get
        Set(value As String)
            mstrMessageDetail = value
        End Set
    End Property

    ''' <summary>
    ''' Extracts the downloaded zip archives in the DO report helpers. Its UnzipFile result decides
    ''' whether the zip is deleted afterwards.
    ''' </summary>
    Dim mobjZipping As New ClsWinZip


    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' The parameter has no declared type, so it is an Object that is concatenated as text with a
    ''' trailing CRLF.
    ''' </summary>
    Private Sub AddToLog(pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Writes a line to StrLog and increments ObjSettings.intFTPInstance once for each
    ''' construction. The client already exists from the field initializer, so the null check only
    ''' matters if that field has been set to Nothing.
    ''' </summary>
    Public Sub New()
        Try
            Me.AddToLog("clsFTPUploadV6 : New.")
            ObjSettings.intFTPInstance += 1
            If Mftp Is Nothing Then
                Me.AddToLog("...create new mftp.")
                Mftp = New ClsWinSCPvb
            End If
        Catch ex As Exception
            Me.AddToLog("***" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the three message fields, loads the settings into the client and calls TestFTPCnn. A
    ''' False result becomes an exception whose text is "Connection Failed: " plus the client's log,
    ''' and that text goes into both StrError and StrLog.
    ''' </summary>
    Public Function TestConnect() As Boolean
        Try
            mstrError = ""
            mstrMessage = ""
            mstrMessageDetail = ""

            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            InternalFTPSetup()

            If Not Mftp.TestFTPCnn() Then
                Throw New Exception("Connection Failed: " & Mftp.StrLog)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uploads through UploadFile after a fresh setup. The ByRef pstrError and pstrLog are written
    ''' only on failure, and pblnDebug plays no part.
    ''' </summary>
    Public Function TestUpload(pstrPathFile As String, pstrFile As String, pstrRemoteFolder As String, ByRef pstrError As String, ByRef pstrLog As String, Optional pblnDebug As Boolean = False) As Boolean
        Try
            mstrError = ""
            mstrMessage = ""
            mstrMessageDetail = ""

            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            InternalFTPSetup()


            ' UploadFile appends its own lines to mstrMessage and mstrMessageDetail. The success
            ' branch then appends the client log a second time.
            If UploadFile(pstrPathFile, pstrFile, pstrRemoteFolder) Then

                mstrMessage += "File Uploaded." & vbCrLf
                mstrMessageDetail += Mftp.StrLog
            Else
                mstrMessage += "Failed to upload file." & vbCrLf
                ' On failure the detail is replaced with the raw client log, so the lines
                ' UploadFile wrote to the detail do not reach pstrLog.
                mstrMessageDetail = Mftp.StrLog
                ' The thrown text is all of mstrMessage, setup lines included, so StrError and
                ' pstrError carry the whole progress trace.
                Throw New Exception(mstrMessage)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            pstrError = mstrError
            pstrLog = mstrMessageDetail
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as TestUpload, but it goes through DownloadFile. DownloadFile chooses the
    ''' remote folder from the file name, so no folder is passed in.
    ''' </summary>
    Public Function TestDownload(pstrPathFile As String, pstrFile As String, ByRef pstrError As String, ByRef pstrLog As String, Optional pblnDebug As Boolean = False) As Boolean
        Try
            mstrError = ""
            mstrMessage = ""
            mstrMessageDetail = ""

            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            InternalFTPSetup()


            If DownloadFile(pstrPathFile, pstrFile) Then
                mstrMessage += "File Downloaded." & vbCrLf
                mstrMessageDetail += Mftp.StrLog
            Else
                mstrMessage += "Failed to download file." & vbCrLf
                mstrMessageDetail = Mftp.StrLog
                Throw New Exception(mstrMessage)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            pstrError = mstrError
            pstrLog = mstrMessageDetail
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes a file from the OUT folder under the upper-cased CALRODOR folder. On failure only
    ''' mstrError is set, and the ByRef outputs keep the values the caller passed in.
    ''' </summary>
    Public Function TestDelete(pstrPathFile As String, pstrFile As String, ByRef pstrError As String, ByRef pstrLog As String, Optional pblnDebug As Boolean = False) As Boolean
        Try
            mstrError = ""
            mstrMessage = ""
            mstrMessageDetail = ""

            ' The folder is fixed here rather than taken from the arguments. For example,
            ' "calrodor" gives "CALRODOR/OUT/".
            Dim pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper & "/OUT/"

            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            InternalFTPSetup()


            If DeleteFile(pstrRemoteFolder, pstrFile) Then
                mstrMessage += "File deleted." & vbCrLf
                mstrMessageDetail += Mftp.StrLog
            Else
                mstrMessage += "Failed to delete file." & vbCrLf
                mstrMessageDetail = Mftp.StrLog
                Throw New Exception(mstrMessage)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Rebuilt from empty on each DownloadDATFiles call. The download helpers also append to it
    ''' through their ByRef message parameter.
    ''' </summary>
    Dim mstrDATLog As String = ""
    Public ReadOnly Property StrDATLog As String
        Get
            Return mstrDATLog
        End Get
    End Property

    ''' <summary>
    ''' Each flag means "fetch this file". For customers, scans and items, False logs
    ''' "up-to-date"; for classes and prices, False logs nothing. A failed file adds its "***"
    ''' line to StrDATLog, does not stop the files after it, and makes the result False.
    ''' </summary>
    Public Function DownloadDATFiles(pblnCusts As Boolean, pblnItems As Boolean, pblnClasses As Boolean, pblnScans As Boolean, pblnPrice As Boolean, pblnAltPrice As Boolean) As Boolean
        Try

            Dim pstrFile As String = ""
            Dim pstrRemoteFolder As String = ""

            ' Cleared here and not in the helpers, so the log of one run never mixes with the log
            ' of a previous run.
            mstrDATLog = ""

            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            InternalFTPSetup()

            ' Every data file is fetched from the OUT folder under the upper-cased CALRODOR folder.
            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper() + "/OUT/"

            ' The files are handled in a fixed order: customers, scans, items, classes, price,
            ' then alternate price. The local pstrFile is kept only so a failure line can name the
            ' file.
            pstrFile = ObjSettings.StrCustFile
            If pblnCusts Then
                ' The helper writes its own success or exception text into the same log through
                ' ByRef. A failure therefore usually leaves the helper's message followed by the
                ' "***" line.
                If Not DownloadCustsFile(mstrDATLog, Mftp) Then mstrDATLog += "*** Failed to download " & pstrFile & ". " & vbCrLf
            Else
                mstrDATLog += pstrFile & " file is up-to-date." & vbCrLf
            End If

            pstrFile = ObjSettings.StrScanFile
            If pblnScans Then
                If Not DownloadScansFile(mstrDATLog, Mftp) Then mstrDATLog += "*** Failed to download " & pstrFile & ". " & vbCrLf
            Else
                mstrDATLog += pstrFile & " file is up-to-date." & vbCrLf
            End If

            pstrFile = ObjSettings.StrItemFile
            If pblnItems Then
                If Not DownloadItemsFile(mstrDATLog, Mftp) Then mstrDATLog += "*** Failed to download " & pstrFile & ". " & vbCrLf
            Else
                mstrDATLog += pstrFile & " file is up-to-date." & vbCrLf
            End If

            pstrFile = ObjSettings.StrClassFile
            If pblnClasses Then
                If Not DownloadClassesFile(mstrDATLog, Mftp) Then mstrDATLog += "*** Failed to download " & pstrFile & ". " & vbCrLf
            End If


            pstrFile = ObjSettings.StrPriceFilename
            If pblnPrice Then
                If Not DownloadPriceFile(mstrDATLog, Mftp) Then mstrDATLog += "*** Failed to download " & pstrFile & ". " & vbCrLf
            End If
            ' Application.DoEvents lets the UI process pending messages between the longer price
            ' downloads, so the window stays responsive.
            Application.DoEvents()

            pstrFile = ObjSettings.StrAltPriceFilename
            If pblnAltPrice Then
                ' If the alternate price name is blank, the helper returns False. With
                ' pblnAltPrice set, that adds "*** Failed to download  . " and makes the whole
                ' call return False.
                If Not DownloadAltPriceFile(mstrDATLog, Mftp) Then mstrDATLog += "*** Failed to download " & pstrFile & ". " & vbCrLf
            End If
            Application.DoEvents()

            ' Success is read back from the log text, not tracked in a flag. Any "*** Failed to
            ' download" line, including one left by a helper, gives False.
            Return Not mstrDATLog.Contains("*** Failed to download")
        Catch ex As Exception
            mstrError = ex.Message
            mstrDATLog += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches the customer file from the OUT folder to ObjSettings.StrCustomerPathFile. The result
    ''' of GetFile is kept as an Integer, where a Boolean True converts to -1, and any nonzero value
    ''' counts as success.
    ''' </summary>
    Private Function DownloadCustsFile(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pstrRemoteFolder As String
            Dim pstrLocalFile As String
            Dim pstrFile As String
            Dim intResult As Integer = 0

            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper + "/OUT/"
            pstrFile = ObjSettings.StrCustFile
            pstrLocalFile = ObjSettings.StrCustomerPathFile

            intResult = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrLocalFile)

            If intResult Then
                ' This line ends without CRLF, so the next message in the DAT log continues on the
                ' same line.
                pstrMessage += pstrFile & " file downloaded."
            End If

            Return intResult <> 0

        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the scan file under its own name in StrLocalImportPath, joined with gstrPathSep. For
    ''' example, "SCAN.DAT" goes to "&lt;import path&gt;&lt;sep&gt;SCAN.DAT".
    ''' </summary>
    Private Function DownloadScansFile(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pstrRemoteFolder As String
            Dim pstrLocalFile As String
            Dim pstrFile As String
            Dim intResult As Integer = 0


            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper + "/OUT/"
            pstrFile = ObjSettings.StrScanFile
            pstrLocalFile = ObjSettings.StrLocalImportPath & gstrPathSep & pstrFile

            intResult = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrLocalFile)

            If intResult Then
                pstrMessage += pstrFile & " file downloaded. "
            End If


            Return intResult <> 0
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function

    Private Function DownloadItemsFile(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pstrRemoteFolder As String
            Dim pstrLocalFile As String
            Dim pstrFile As String
            Dim intResult As Integer = 0


            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper + "/OUT/"
            ' The remote name is upper-cased, so "items.dat" is requested as "ITEMS.DAT". The
            ' failure line in DownloadDATFiles still shows the name as stored in the settings.
            pstrFile = ObjSettings.StrItemFile.ToUpper
            pstrLocalFile = ObjSettings.StrItemPathFile

            intResult = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrLocalFile)

            If intResult Then
                pstrMessage += pstrFile & " file downloaded. "
            End If


            Return intResult <> 0
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fetches the class file, also requested upper-cased, into StrClassPathFile.
    ''' </summary>
    Private Function DownloadClassesFile(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pstrRemoteFolder As String
            Dim pstrLocalFile As String
            Dim pstrFile As String
            Dim intResult As Integer = 0


            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper + "/OUT/"
            pstrFile = ObjSettings.StrClassFile.ToUpper
            pstrLocalFile = ObjSettings.StrClassPathFile

            intResult = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrLocalFile)

            ' Unlike the other helpers, only -1 counts as success here. A 0, or any other value
            ' such as 1, throws, and the catch appends "problem downloading class file." and
            ' returns False.
            If intResult = -1 Then
                pstrMessage += pstrFile & " file downloaded. "
            Else
                Throw New Exception("problem downloading class file.")
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries the zipped price file first and falls back to the plain file. A successful zip
    ''' download ends the method, and the archive is saved into the import path without being
    ''' extracted here.
    ''' </summary>
    Private Function DownloadPriceFile(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Dim pblnComplete As Boolean = False
        Try
            Dim pstrRemoteFolder As String
            Dim pstrLocalFile As String
            Dim pstrTargetFilename As String
            Dim pstrFile As String
            Dim pstrZipFilename As String
            Dim pstrZipFile As String

            Dim intResult As Integer = 0


            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper + "/OUT/"
            pstrFile = ObjSettings.StrPriceFilename
            pstrTargetFilename = ObjSettings.StrLocalImportPath & gstrPathSep & pstrFile

            ' Replace is case-sensitive. "PRICES.PRC" gives "PRICES.ZIP", but "prices.prc" stays
            ' unchanged, so the zip attempt then fetches the plain file itself into its target
            ' path.
            pstrZipFilename = pstrFile.Replace(".PRC", ".ZIP")
            pstrZipFile = ObjSettings.StrLocalImportPath & gstrPathSep & pstrZipFilename

            intResult = pftp.GetFile(pstrRemoteFolder & pstrZipFilename, pstrZipFile)
            If intResult Then
                pstrMessage += pstrFile & " zip file downloaded. "
                pblnComplete = True
            Else
                pstrMessage += pstrFile & " zip file failed to download. "
                pblnComplete = False
            End If

            ' The plain-file download runs only after the zip attempt fails. Either way, the
            ' message names the .PRC file.
            If Not pblnComplete Then
                intResult = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrTargetFilename)
                If intResult Then
                    pstrMessage += pstrFile & " file downloaded. "
                    pblnComplete = True
                Else
                    pstrMessage += pstrFile & " file failed to download. "
                    pblnComplete = False
                End If
            End If


            Return pblnComplete
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same zip-then-plain sequence as DownloadPriceFile, applied to the alternate price file when
    ''' one is configured.
    ''' </summary>
    Private Function DownloadAltPriceFile(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Dim pblnComplete As Boolean = False
        Try
            Dim pstrRemoteFolder As String
            Dim pstrLocalFile As String
            Dim pstrTargetFilename As String
            Dim pstrFile As String
            Dim pstrZipFilename As String
            Dim pstrZipFile As String

            Dim intResult As Integer = 0

            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolder.ToUpper + "/OUT/"
            pstrFile = ObjSettings.StrAltPriceFilename
            pstrTargetFilename = ObjSettings.StrLocalImportPath & gstrPathSep & pstrFile

            pstrZipFilename = pstrFile.Replace(".PRC", ".ZIP")
            pstrZipFile = ObjSettings.StrLocalImportPath & gstrPathSep & pstrZipFilename

            ' A blank or whitespace-only name skips both transfers and returns False.
            ' DownloadDATFiles then records that as a failure.
            If ObjSettings.StrAltPriceFilename.Trim().Length = 0 Then
                pstrMessage += pstrFile + " alternate price file not used. "
                pblnComplete = False
            Else
                intResult = pftp.GetFile(pstrRemoteFolder & pstrZipFilename, pstrZipFile)
                If intResult Then
                    pstrMessage += pstrFile & " zip file downloaded. "
                    pblnComplete = True
                Else
                    pstrMessage += pstrFile & " zip file failed to download. "
                    pblnComplete = False
                End If

                If Not pblnComplete Then
                    intResult = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrTargetFilename)
                    If intResult Then
                        pstrMessage += pstrFile & " file downloaded. "
                        pblnComplete = True
                    Else
                        pstrMessage += pstrFile & " file failed to download. "
                        pblnComplete = False
                    End If
                End If
            End If

            Return pblnComplete
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Shared by the order guide, hot list, history and voids reports. Each of them clears it, so
    ''' it holds only the most recent report's log.
    ''' </summary>
    Dim mstrDOLog As String = ""
    Public ReadOnly Property StrDOLog As String
        Get
            Return mstrDOLog
        End Get
    End Property

    ''' <summary>
    ''' Clears the DO log, applies the connection settings and runs DownloadDOOrderbook. The outcome
    ''' line is appended after the helper's own lines.
    ''' </summary>
    Public Function DownloadDOOGReport() As Boolean
        Try
            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            mstrDOLog = ""
            InternalFTPSetup()

            Dim pblnResult As Boolean = DownloadDOOrderbook(mstrDOLog, Mftp)
            If Not pblnResult Then mstrDOLog += "*** Failed to download order guide." & vbCrLf Else mstrDOLog += "Downloaded order guide." & vbCrLf

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            mstrDOLog += mstrError & vbCrLf
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Clears old "DOOG.*" files from the office path, then downloads the order guide either as a
    ''' zip, which is extracted into that path, or as the plain PDF.
    ''' </summary>
    Public Function DownloadDOOrderbook(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pblnResult As Boolean = False
            Dim pblnDeleteFolder As Boolean = False

            'ensure folder is empty.
            pblnDeleteFolder = RecursiveDelete(ObjSettings.StrCALRODOROfficePath, "DOOG.*")

            ' The delete result only chooses the log line, and the download continues either way.
            If pblnDeleteFolder Then
                pstrMessage += "...deleted old order guide." & vbCrLf
            Else
                pstrMessage += "***could not delete old order guide." & vbCrLf
            End If


            Dim pintSuccess As Integer = 0
            Dim pstrRemoteFolder As String = ObjSettings.StrHostCALRODORFolderDO.ToUpper & "/"
            Dim pstrFile As String = ObjSettings.StrDOOGFilename
            Dim pstrLocalPathFile As String = ObjSettings.StrCALRODOROfficePath & gstrPathSep & pstrFile
            ' For example, "DOOG.PDF" gives the zip name "DOOG.ZIP". Like all Replace calls here,
            ' this is case-sensitive.
            Dim pstrZipFilename As String = ObjSettings.StrDOOGFilename.Replace(".PDF", ".ZIP")
            Dim pstrZipPathFile As String = ObjSettings.StrCALRODOROfficePath & gstrPathSep & pstrZipFilename

            If ObjSettings.BlnZipDOFiles Then
                pintSuccess = pftp.GetFile(pstrRemoteFolder & pstrZipFilename, pstrZipPathFile)
                If pintSuccess Then
                    pstrMessage += "Zipped Order Guide File downloaded: " & pintSuccess & vbCrLf
                Else
                    pstrMessage += "Could not download zipped Order Guide File. " & vbCrLf
                    ' When the zip cannot be fetched, control jumps to the plain-file download
                    ' below. Zip mode therefore still gets the PDF if it exists on the host.
                    GoTo NotZipped
                End If

                ' In zip mode, the result is whether extraction succeeded. The zip is deleted only
                ' after a successful extraction, and a failed deletion is logged without changing
                ' the result.
                pblnResult = mobjZipping.UnzipFile(pstrZipPathFile, ObjSettings.StrCALRODOROfficePath)
                If pblnResult Then
                    If ObjSettings.ObjDatabase.DeleteFile(pstrZipPathFile) Then
                        pstrMessage += "Deleted zipped og file" & vbCrLf
                    Else
                        pstrMessage += "*** Could not delete zipped og file" & vbCrLf
                    End If
                End If

            Else
                pstrMessage += "Zipping not turned on. " & vbCrLf

NotZipped:
                pintSuccess = pftp.GetFile(pstrRemoteFolder & pstrFile, pstrLocalPathFile)
                If pintSuccess Then
                    pstrMessage += "Order Guide File downloaded: " & pintSuccess & vbCrLf
                    pblnResult = True
                Else
                    ' A failed plain download throws, so the catch logs the text and returns
                    ' False.
                    Throw New Exception("Couldn't download order guide.")
                End If
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function


    Public Function DownloadDOHotListReport() As Boolean
        Try
            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            mstrDOLog = ""
            InternalFTPSetup()

            Dim pblnResult As Boolean = DownloadDOHotList(mstrDOLog, Mftp)
            If Not pblnResult Then mstrDOLog += "*** Failed to download hot list." & vbCrLf Else mstrDOLog += "Downloaded hot list." & vbCrLf

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            mstrDOLog += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears local "H*.*" files from the office path and fetches the hot list. In zip mode it
    ''' fetches one zip named after StrDOHotListFilename; otherwise it fetches every remote file
    ''' matching the same pattern.
    ''' </summary>
    Public Function DownloadDOHotList(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pblnResult As Boolean = False
            Dim pblnDeleteFolder As Boolean = False
            ' This folder has no trailing slash. The "/" is added when a single file is fetched,
            ' while MGetFiles takes the folder and the pattern separately.
            Dim pstrRemoteFolder = ObjSettings.StrHostCALRODORFolderDO.ToUpper()
            Dim pstrLocalPath = ObjSettings.StrCALRODOROfficePath
            Dim pstrFilespec = "H*.*"

            'ensure folder is empty.
            pblnDeleteFolder = RecursiveDelete(pstrLocalPath, pstrFilespec)
            If pblnDeleteFolder Then
                pstrMessage += "...deleted old Hot List Files." & vbCrLf
            Else
                pstrMessage += "***could not delete old Hot List Files." & vbCrLf
            End If

            Dim pintSuccess As Integer = 0
            ' For example, "HOTLIST.CSV" gives "HOTLIST.ZIP".
            Dim pstrZipFilename As String = ObjSettings.StrDOHotListFilename.Replace(".CSV", ".ZIP")
            Dim pstrZipPathFile As String = pstrLocalPath & gstrPathSep & pstrZipFilename

            If ObjSettings.BlnZipDOFiles Then
                pintSuccess = pftp.GetFile(pstrRemoteFolder & "/" & pstrZipFilename, pstrZipPathFile)
                If pintSuccess Then
                    pstrMessage += "Zipped Hot List File downloaded: " & pintSuccess & vbCrLf
                Else
                    pstrMessage += "Could not download zipped Hot List File. " & vbCrLf
                    GoTo NotZipped
                End If

                pblnResult = mobjZipping.UnzipFile(pstrZipPathFile, ObjSettings.StrCALRODOROfficePath)
                If pblnResult Then
                    If ObjSettings.ObjDatabase.DeleteFile(pstrZipPathFile) Then
                        pstrMessage += "Deleted zipped HL file" & vbCrLf
                    Else
                        pstrMessage += "*** Could not delete zipped HL file" & vbCrLf
                    End If
                End If

            Else
                pstrMessage += "Zipping not turned on. " & vbCrLf

NotZipped:
                ' Any nonzero MGetFiles result counts as success, and that value is also written
                ' into the log. A zero result throws.
                pintSuccess = pftp.MGetFiles(pstrRemoteFolder, pstrFilespec, pstrLocalPath)
                If pintSuccess <> 0 Then
                    pstrMessage += "Hot List Files downloaded: " & pintSuccess & vbCrLf
                    pblnResult = True
                Else
                    Throw New Exception("Couldn't download hot list.")
                End If
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Downloads the main customer history and, when alternate SR numbers are configured, the
    ''' alternate history as well.
    ''' </summary>
    Public Function DownloadDOCustHistoryReport() As Boolean
        Try
            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            mstrDOLog = ""
            InternalFTPSetup()

            Dim pblnResult As Boolean = DownloadDOCustHistory(mstrDOLog, Mftp)
            If Not pblnResult Then mstrDOLog += "*** Failed to download history." & vbCrLf Else mstrDOLog += "Downloaded history." & vbCrLf

            ' The alternate download only adds log lines. The return value reflects the main
            ' history alone.
            If ObjSettings.StrAltSRNos.Trim().Length > 0 Then
                If Not DownloadDOAltCustHistory(mstrDOLog, Mftp) Then mstrDOLog += "*** Failed to download history for alt sr." & vbCrLf Else mstrDOLog += "Downloaded alt sr history." & vbCrLf
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            mstrDOLog += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes sure StrDOSRPath exists and clears old "C*.OSH" files from it. It then fetches the
    ''' history as a zip or as matching files, and finally fetches the SR file itself.
    ''' </summary>
    Public Function DownloadDOCustHistory(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pblnResult As Boolean = False
            Dim pblnDeleteFolder As Boolean = False

            'ensure folder exists
            If Not System.IO.Directory.Exists(ObjSettings.StrDOSRPath) Then System.IO.Directory.CreateDirectory(ObjSettings.StrDOSRPath)

            'ensure folder is empty.
            pblnDeleteFolder = RecursiveDelete(ObjSettings.StrDOSRPath, "C*.OSH")

            ' As in the other report helpers, failing to clear old files is logged but does not
            ' stop the download.
            If pblnDeleteFolder Then
                pstrMessage += "...deleted old customer history Files." & vbCrLf
            Else
                pstrMessage += "***could not delete old customer history Files." & vbCrLf
            End If

            Dim pintSuccess As Integer = 0
            ' The remote folder is named after the SR file without ".DOR". For example,
            ' "S12.DOR" gives "<DO folder>/S12/", and the zip is "S12.ZIP" inside that folder.
            Dim pstrRemoteFolder As String = ObjSettings.StrHostCALRODORFolderDO.ToUpper & "/" & ObjSettings.StrDOSRFilename.Replace(".DOR", "") & "/"
            ' For example, "S12.DOR" gives "S12.ZIP".
            Dim pstrZipFilename As String = ObjSettings.StrDOSRFilename.Replace(".DOR", ".ZIP")
            Dim pstrZipPathFile As String = ObjSettings.StrDOSRPath & gstrPathSep & pstrZipFilename

            If ObjSettings.BlnZipDOFiles Then
                pintSuccess = pftp.GetFile(pstrRemoteFolder & pstrZipFilename, pstrZipPathFile)
                If pintSuccess Then
                    pstrMessage += "Zipped history File downloaded: " & pintSuccess & vbCrLf
                Else
                    pstrMessage += "Could not download zipped history File. " & vbCrLf
                    GoTo NotZipped
                End If

                ' Extraction goes into StrDOSRPath, and its result becomes the return value for
                ' the zip path.
                pblnResult = mobjZipping.UnzipFile(pstrZipPathFile, ObjSettings.StrDOSRPath)
                If pblnResult Then
                    If ObjSettings.ObjDatabase.DeleteFile(pstrZipPathFile) Then
                        pstrMessage += "Deleted zipped history file" & vbCrLf
                    Else
                        pstrMessage += "*** Could not delete zipped history file" & vbCrLf
                    End If
                End If

            Else
                pstrMessage += "Zipping not turned on. " & vbCrLf

NotZipped:
                ' The fallback pattern "C*.OSH" is the same one used to clear the folder, so the
                ' files removed are exactly the kind downloaded again.
                pintSuccess = pftp.MGetFiles(pstrRemoteFolder, "C*.OSH", ObjSettings.StrDOSRPath)
                If pintSuccess <> 0 Then
                    pstrMessage += "history Files downloaded: " & pintSuccess & vbCrLf
                    pblnResult = True
                Else
                    Throw New Exception("Couldn't download history.")
                End If
            End If

            ' Both branches make the same GetFile call and differ only in their log text. A
            ' failure here is logged and leaves pblnResult unchanged.
            Select Case ObjSettings.IntModeIndex
                Case 0
                    pintSuccess = pftp.GetFile(pstrRemoteFolder & ObjSettings.StrDOSRFilename, ObjSettings.StrDOSRPathFilename)
                    If pintSuccess Then
                        pstrMessage += "DO SR File downloaded: " & pintSuccess & vbCrLf
                    Else
                        pstrMessage += "Could not download DO SR File. " & vbCrLf
                    End If
                Case Else
                    pintSuccess = pftp.GetFile(pstrRemoteFolder & ObjSettings.StrDOSRFilename, ObjSettings.StrDOSRPathFilename)
                    If pintSuccess Then
                        pstrMessage += "DO Customer File downloaded: " & pintSuccess & vbCrLf
                    Else
                        pstrMessage += "Could not download DO Customer File. " & vbCrLf
                    End If
            End Select

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors DownloadDOCustHistory for the alternate SR, using StrDOAltSRPath and
    ''' StrDOAltSRFilename.
    ''' </summary>
    Public Function DownloadDOAltCustHistory(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pblnResult As Boolean = False
            Dim pblnDeleteFolder As Boolean = False

            'ensure folder exists
            If Not System.IO.Directory.Exists(ObjSettings.StrDOAltSRPath) Then System.IO.Directory.CreateDirectory(ObjSettings.StrDOAltSRPath)

            'ensure folder is empty.
            pblnDeleteFolder = RecursiveDelete(ObjSettings.StrDOAltSRPath, "C*.OSH")

            If pblnDeleteFolder Then
                pstrMessage += "...deleted old customer history Files." & vbCrLf
            Else
                pstrMessage += "***could not delete old customer history Files." & vbCrLf
            End If

            Dim pintSuccess As Integer = 0
            ' The folder is derived the same way: "S34.DOR" gives "<DO folder>/S34/".
            Dim pstrRemoteFolder As String = ObjSettings.StrHostCALRODORFolderDO.ToUpper & "/" & ObjSettings.StrDOAltSRFilename.Replace(".DOR", "") & "/"
            Dim pstrZipFilename As String = ObjSettings.StrDOAltSRFilename.Replace(".DOR", ".ZIP")
            Dim pstrZipPathFile As String = ObjSettings.StrDOAltSRPath & gstrPathSep & pstrZipFilename

            If ObjSettings.BlnZipDOFiles Then
                pintSuccess = pftp.GetFile(pstrRemoteFolder & pstrZipFilename, pstrZipPathFile)
                If pintSuccess Then
                    pstrMessage += "Zipped history File downloaded: " & pintSuccess & vbCrLf
                Else
                    pstrMessage += "Could not download zipped history File. " & vbCrLf
                    GoTo NotZipped
                End If

                pblnResult = mobjZipping.UnzipFile(pstrZipPathFile, ObjSettings.StrDOAltSRPath)
                If pblnResult Then
                    If ObjSettings.ObjDatabase.DeleteFile(pstrZipPathFile) Then
                        pstrMessage += "Deleted zipped history file" & vbCrLf
                    Else
                        pstrMessage += "*** Could not delete zipped history file" & vbCrLf
                    End If
                End If

            Else
                pstrMessage += "Zipping not turned on. " & vbCrLf

NotZipped:
                pintSuccess = pftp.MGetFiles(pstrRemoteFolder, "C*.OSH", ObjSettings.StrDOAltSRPath)
                If pintSuccess <> 0 Then
                    pstrMessage += "history Files downloaded: " & pintSuccess & vbCrLf
                    pblnResult = True
                Else
                    Throw New Exception("Couldn't download history.")
                End If
            End If

            ' Only mode 0 fetches the alternate SR file. Other modes skip it, and the history
            ' result alone decides the return value.
            Select Case ObjSettings.IntModeIndex
                Case 0
                    pintSuccess = pftp.GetFile(pstrRemoteFolder & ObjSettings.StrDOAltSRFilename, ObjSettings.StrDOAltSRPathFilename)
                    If pintSuccess Then
                        pstrMessage += "DO SR File downloaded: " & pintSuccess & vbCrLf
                    Else
                        pstrMessage += "Could not download DO SR File. " & vbCrLf
                    End If
            End Select

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The only entry point that checks InternalFTPSetup. A False result, such as one from a
    ''' non-numeric port, stops it before any transfer.
    ''' </summary>
    Public Function DownloadDOVoidsReport() As Boolean
        Try
            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            mstrDOLog = ""

            If Not InternalFTPSetup() Then Throw New Exception("Failed to download voids report!")

            ' A False from the helper is turned into an exception, so the log ends with "***
            ' Failed to download voids." and the call returns False.
            If Not DownloadDOVoids(mstrDOLog, Mftp) Then Throw New Exception("*** Failed to download voids.")
            mstrDOLog += "Downloaded voids." & vbCrLf

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            mstrDOLog += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears old "V*.*" files from the office path and fetches the voids file, as a zip that is
    ''' extracted or as the plain CSV.
    ''' </summary>
    Public Function DownloadDOVoids(ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Dim pblnResult As Boolean = False
        Try
            Dim pblnDeleteFolder As Boolean = False

            Dim pstrRemoteFolder = ObjSettings.StrHostCALRODORFolderDO.ToUpper()

            'ensure folder is empty.
            pblnDeleteFolder = RecursiveDelete(ObjSettings.StrCALRODOROfficePath, "V*.*")

            If pblnDeleteFolder Then
                pstrMessage += "...deleted old voids Files." & vbCrLf
            Else
                pstrMessage += "***could not delete old voids Files." & vbCrLf
            End If

            Dim pintSuccess As Integer = 0
            ' For example, "VOIDS.CSV" gives "VOIDS.ZIP".
            Dim pstrZipFilename As String = ObjSettings.StrDOVoidsFilename.Replace(".CSV", ".ZIP")
            Dim pstrZipPathFile As String = ObjSettings.StrCALRODOROfficePath & gstrPathSep & pstrZipFilename

            If ObjSettings.BlnZipDOFiles Then
                pintSuccess = pftp.GetFile(pstrRemoteFolder & "/" & pstrZipFilename, pstrZipPathFile)
                If pintSuccess Then
                    pstrMessage += "Zipped Voids File downloaded: " & pintSuccess & vbCrLf
                Else
                    pstrMessage += "Could not download zipped Voids File. " & vbCrLf
                    GoTo NotZipped
                End If

                pblnResult = mobjZipping.UnzipFile(pstrZipPathFile, ObjSettings.StrCALRODOROfficePath)
                If pblnResult Then
                    If ObjSettings.ObjDatabase.DeleteFile(pstrZipPathFile) Then
                        pstrMessage += "Deleted zipped Voids file" & vbCrLf
                    Else
                        pstrMessage += "*** Could not delete zipped Voids file" & vbCrLf
                    End If
                End If

            Else
                pstrMessage += "Zipping not turned on. " & vbCrLf

NotZipped:
                ' Unlike the order guide and hot list, a failed plain download here is only
                ' logged. pblnResult stays False, and DownloadDOVoidsReport turns that into an
                ' error.
                pintSuccess = pftp.GetFile(pstrRemoteFolder & "/" & ObjSettings.StrDOVoidsFilename, ObjSettings.StrDOVoidsPathFile)
                If pintSuccess Then
                    pstrMessage += "Voids File downloaded: " & pintSuccess & vbCrLf
                    pblnResult = True
                Else
                    pstrMessage += "Could not download Voids File. " & vbCrLf
                End If
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilt on each DownloadDOSRReports call. It is separate from StrDOLog, so SR downloads do
    ''' not overwrite report logs.
    ''' </summary>
    Dim mstrDOSRLog As String = ""
    Public ReadOnly Property StrDOSRLog As String
        Get
            Return mstrDOSRLog
        End Get
    End Property


    ''' <summary>
    ''' Picks the remote and local folders from the mode, then runs DownloadDOCustomerHistory
    ''' against them.
    ''' </summary>
    Public Function DownloadDOSRReports(pstrSRNum As String) As Boolean
        Try
            Dim pstrRemoteFolder = ""
            Dim pstrLocalPath = ""

            mstrDOSRLog = ""
            If Mftp Is Nothing Then
                Mftp = New ClsWinSCPvb
            End If

            InternalFTPSetup()

            ' Unlike the other paths, the DO folder is not upper-cased here. Only the appended S
            ' or C part is.
            pstrRemoteFolder = ObjSettings.StrHostCALRODORFolderDO & "/"

            ' Modes 1 and 2 use "C" plus the configured customer number. Mode 0 and every other
            ' mode use "S" plus the SR number passed in.
            Select Case ObjSettings.IntModeIndex
                Case 0
                    ' The remote part is upper-cased but the local part is only trimmed. For
                    ' example, " 12a " gives "<DO>/S12A" remotely and "<office><sep>S12a" locally.
                    pstrRemoteFolder += "S" & pstrSRNum.Trim().ToUpper()
                    pstrLocalPath = ObjSettings.StrCALRODOROfficePath & gstrPathSep & "S" & pstrSRNum.Trim()
                Case 1
                    pstrRemoteFolder += "C" & ObjSettings.StrCustNo.Trim().ToUpper()
                    pstrLocalPath = ObjSettings.StrCALRODOROfficePath & gstrPathSep & "C" & ObjSettings.StrCustNo.Trim()
                Case 2
                    pstrRemoteFolder += "C" & ObjSettings.StrCustNo.Trim().ToUpper()
                    pstrLocalPath = ObjSettings.StrCALRODOROfficePath & gstrPathSep & "C" & ObjSettings.StrCustNo.Trim()
                Case Else
                    pstrRemoteFolder += "S" & pstrSRNum.Trim().ToUpper()
                    pstrLocalPath = ObjSettings.StrCALRODOROfficePath & gstrPathSep & "S" & pstrSRNum.Trim()
            End Select

            Dim pblnResult As Boolean = DownloadDOCustomerHistory(pstrRemoteFolder, pstrLocalPath, mstrDOSRLog, Mftp)
            If Not pblnResult Then mstrDOSRLog += "*** Failed to download customer history." & vbCrLf Else mstrDOSRLog += "Downloaded customer history." & vbCrLf
            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            mstrDOSRLog += mstrError & vbCrLf
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears old history and control files from pstrLocalPath, fetches the history as a zip or as
    ''' "C*.OSH" files, then always fetches the "S*.DOR" control files.
    ''' </summary>
    Public Function DownloadDOCustomerHistory(pstrRemoteFolder As String, pstrLocalPath As String, ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try

            Dim pintSuccess As Integer = 0
            Dim pstrRemoteFile = ""
            Dim pstrZipFilename As String = ""
            Dim pstrZipPathFile As String = ""

            Dim pblnResult As Boolean = False


            'remove existing control files and files.
            pblnResult = RecursiveDelete(pstrLocalPath, "C*.OSH")
            If pblnResult Then
                pstrMessage += "...deleted old order history files." & vbCrLf
            Else
                pstrMessage += "***could not delete old order history files." & vbCrLf
            End If

            ' The name comes from StrSlsmnNo, not from the folder passed in. It is used only to
            ' derive the zip name, so "S7.DOR" looks for "S7.ZIP".
            pstrRemoteFile = "S" + ObjSettings.StrSlsmnNo & ".DOR"

            ' "S*" removes every local file starting with S, which covers the old control file and
            ' old zips named this way.
            pblnResult = RecursiveDelete(pstrLocalPath, "S*")
            If pblnResult Then
                pstrMessage += "...deleted old control file." & vbCrLf
            Else
                pstrMessage += "***could not delete old control file." & vbCrLf
            End If

            pstrZipFilename = pstrRemoteFile.Replace(".DOR", ".ZIP")
            pstrZipPathFile = pstrLocalPath & gstrPathSep & pstrZipFilename

            If ObjSettings.BlnZipDOFiles Then
                pintSuccess = pftp.GetFile(pstrRemoteFolder & "/" & pstrZipFilename, pstrZipPathFile)
                If pintSuccess Then
                    pstrMessage += "Zipped Order Guide File downloaded: " & pintSuccess & vbCrLf
                Else
                    pstrMessage += "Could not download zipped Order Guide File. " & vbCrLf
                    GoTo NotZipped
                End If
                ' The zip, once extracted, is not deleted here. The result of the extraction is
                ' overwritten by the control-file step below.
                pblnResult = mobjZipping.UnzipFile(pstrZipPathFile, pstrLocalPath)
            Else
                pstrMessage += "Zipping not turned on. " & vbCrLf

NotZipped:
                pintSuccess = pftp.MGetFiles(pstrRemoteFolder, "C*.OSH", pstrLocalPath)
                If pintSuccess <> 0 Then
                    pstrMessage += "History Files downloaded: " & pintSuccess & vbCrLf
                    pblnResult = True
                Else
                    Throw New Exception("Couldn't download history files.")
                End If

            End If

            ' This runs in both modes. Any nonzero result counts as success, and zero throws, so
            ' the method returns True only after the control files arrive.
            pintSuccess = pftp.MGetFiles(pstrRemoteFolder, "S*.DOR", pstrLocalPath)
            If pintSuccess Then
                pstrMessage += "Control File downloaded: " & pintSuccess & vbCrLf
                pblnResult = True
            Else
                Throw New Exception("Couldn't download history files.")
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fetches one customer's history file from the given remote folder into the office path.
    ''' </summary>
    Public Function DownloadDOOrderHistory(pstrRempteFolder As String, pstrCustomer As String, ByRef pstrMessage As String, ByRef pftp As ClsWinSCPvb) As Boolean
        Try
            Dim pintSuccess As Integer = 0
            Dim pstrRemoteFilename As String = ""
            Dim pstrLocalPathFile As String = ""
            ' The customer number is trimmed and zero-padded to six characters. For example, "
            ' 123" gives "C000123.OSH", while a number longer than six digits is kept whole.
            pstrRemoteFilename = "C" + pstrCustomer.Trim().PadLeft(6, "0"c) + ".OSH"
            pstrLocalPathFile = ObjSettings.StrCALRODOROfficePath & gstrPathSep & pstrRemoteFilename

            pintSuccess = pftp.GetFile(pstrRempteFolder & "/" & pstrRemoteFilename, pstrLocalPathFile)

            If pintSuccess Then
                pstrMessage += "Order History downloaded: " & pintSuccess & vbCrLf
            Else
                Throw New Exception("Couldn't download order history for customer: " & pstrCustomer)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            pstrMessage += mstrError & vbCrLf
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Copies the connection settings from ObjSettings onto the client and appends a description of
    ''' them to mstrMessage.
    ''' </summary>
    Private Function InternalFTPSetup() As Boolean
        Try
            Mftp.StrHost = ObjSettings.StrHostFTPSite
            Mftp.StrAcct1 = ObjSettings.StrHostUsername
            Mftp.StrAcct2 = ObjSettings.StrHostPassword
            ' The internal host, when enabled, replaces the normal host that was set just above.
            If ObjSettings.BlnHostUseInternal Then Mftp.StrHost = ObjSettings.StrHostFTPSiteI

            ' The log line shows the host and user name but not the password.
            mstrMessage += "...attempting to connect to: " & Mftp.StrHost & " as " & Mftp.StrAcct1 & vbCrLf
            If ObjSettings.BlnHostUsePassive Then
                mstrMessage += "...passive mode is on " & vbCrLf
                Mftp.BlnPassive = True
            Else
                mstrMessage += "...passive mode is off " & vbCrLf
                Mftp.BlnPassive = False
            End If

            ' Session logging is always turned on, so StrLog is available for the message fields
            ' after each transfer.
            Mftp.BlnSessionLogging = True

            ' Val gives 0 for an empty, "0" or non-numeric port, which selects 990 with SSL and 21
            ' without. "2121" gives 2121, while "21x" passes Val but makes CInt throw, and setup
            ' then returns False.
            If Val(ObjSettings.StrHostFTPPort) = 0 Then
                If ObjSettings.BlnHostEnableSSL Then
                    Mftp.IntPort = 990
                Else
                    Mftp.IntPort = 21
                End If
            Else
                Mftp.IntPort = CInt(ObjSettings.StrHostFTPPort)
            End If
            mstrMessage += "...on port: " & Mftp.IntPort & vbCrLf


            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Uploads one local file. This method does not call InternalFTPSetup, so the client must
    ''' already have been set up by the caller, as TestUpload does.
    ''' </summary>
    Public Function UploadFile(pstrPathFile As String, pstrFile As String, pstrRemoteFolder As String) As Boolean
        Try
            Dim pblnResult As Boolean = False
            Dim pstrRemoteFile As String

            ' Only the CALRODOR folder is upper-cased. For example, "calrodor", "IN" and "a.txt" give
            ' "CALRODOR/IN/a.txt".
            pstrRemoteFile = ObjSettings.StrHostCALRODORFolder.ToUpper & "/" & pstrRemoteFolder & "/" & pstrFile

            mstrMessage += "...remote folder: " & pstrRemoteFolder & vbCrLf
            mstrMessage += "...upload file to: " & pstrPathFile & ": " & pstrFile & vbCrLf

            ' The result of PutFile decides both the return value and which pair of log lines is
            ' appended.
            pblnResult = Mftp.PutFile(pstrPathFile, pstrRemoteFile)

            If Not pblnResult Then
                mstrMessage += "failed to put file, review message detail for error. "
                mstrMessageDetail += "failed to upload file: " & Mftp.StrLog & ". " & vbCrLf
            Else
                mstrMessage += "put file success. "
                mstrMessageDetail += "put file success: " & Mftp.StrLog & ". " & vbCrLf
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Downloads one file, choosing the remote subfolder from its name. The client must already be
    ''' set up.
    ''' </summary>
    Public Function DownloadFile(pstrPathFile As String, pstrFile As String) As Boolean
        Try
            Dim pblnResult As Boolean = False
            Dim pstrRemoteFile As String

            pstrRemoteFile = ObjSettings.StrHostCALRODORFolder.ToUpper + "/"

            ' Cases are compared in order and the first match wins. The setting-based cases are
            ' built by upper-casing, so their match is case-insensitive.
            Select Case pstrFile.ToUpper()
                Case "CUSTOMER.INI"
                    pstrRemoteFile = pstrRemoteFile & "DEVICES"
                Case "SALESREP.INI"
                    pstrRemoteFile = pstrRemoteFile & "DEVICES"
                ' Name and extension are joined with nothing between them. For example, "ITEMS"
                ' and ".DAT" match "items.dat", which then comes from OUT.
                Case ObjSettings.StrImportItemFile.ToUpper & ObjSettings.StrImportItemFileExt.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "OUT"
                Case ObjSettings.StrImportCustFile.ToUpper & ObjSettings.StrImportCustFileExt.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "OUT"
                Case ObjSettings.StrImportScanFile.ToUpper & ObjSettings.StrImportScanFileExt.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "OUT"
                Case ObjSettings.StrImportClassFile.ToUpper & ObjSettings.StrImportClassFileExt.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "OUT"
                Case ObjSettings.StrPriceFilename.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "OUT"
                Case ObjSettings.StrAltPriceFilename.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "OUT"
                Case ObjSettings.StrRCVDataFilename.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "DEVICES"
                ' For example, "RCV.DAT" also lets "RCV.INI" be fetched from DEVICES.
                Case ObjSettings.StrRCVDataFilename.ToUpper.Replace(".DAT", ".INI")
                    pstrRemoteFile = pstrRemoteFile & "DEVICES"
                Case ObjSettings.StrRCVINIFilename.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "DEVICES"
                Case ObjSettings.StrRCVDefaultINIFilename.ToUpper
                    pstrRemoteFile = pstrRemoteFile & "DEVICES"

                Case Else
                    ' The index must be greater than 0, so ".XML" or ".LBL" anywhere after the
                    ' first character selects OUT. "ORDER.XML" goes to OUT, and "a.txt" falls
                    ' through to IN.
                    If pstrFile.ToUpper.IndexOf(".XML") > 0 Then
                        pstrRemoteFile += "OUT"
                    ElseIf pstrFile.ToUpper.IndexOf(".LBL") > 0 Then
                        pstrRemoteFile += "OUT"
                    Else
                        pstrRemoteFile = pstrRemoteFile + "IN"
                    End If
            End Select
            mstrMessage += "Remote directory: " & pstrRemoteFile & vbCrLf

            ' The file name keeps the caller's casing. Only the CALRODOR folder part of the path
            ' is upper-cased.
            pblnResult = Mftp.GetFile(pstrRemoteFile + "/" + pstrFile, pstrPathFile)

            If Not pblnResult Then
                mstrMessage += "failed to get file, review message detail for error. "
                ' This assignment replaces the detail instead of appending to it, so only this
                ' transfer's client log remains.
                mstrMessageDetail = "failed to download file: " & Mftp.StrLog & ". " & vbCrLf
            Else
                mstrMessage += "get file success. "
                mstrMessageDetail = "get file success: " & Mftp.StrLog & ". " & vbCrLf
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes one remote file, passing the folder and the name to the client separately. The
    ''' client must already be set up.
    ''' </summary>
    Public Function DeleteFile(pstrRemoteFolder As String, pstrFile As String) As Boolean
        Try
            Dim pblnResult As Boolean = False

            ' The result of DeleteRemoteFile decides the return value and which message pair is
            ' written, with the detail replaced as in DownloadFile.
            pblnResult = Mftp.DeleteRemoteFile(pstrRemoteFolder, pstrFile)
            If Not pblnResult Then
                mstrMessage += "failed to delete file, review message detail for error. "
                mstrMessageDetail = "failed to delete file: " & Mftp.StrLog & ". " & vbCrLf
            Else
                mstrMessage += "delete file success. "
                mstrMessageDetail = "delete file success: " & Mftp.StrLog & ". " & vbCrLf
            End If

            Return pblnResult
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
