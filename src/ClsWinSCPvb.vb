Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions


''' <summary>
''' The program's FTP client. It keeps the name and members of the WinSCP wrapper it replaces,
''' but every operation is a real transfer over System.Net.FtpWebRequest: binary mode, one
''' control connection per request (no keep-alive), passive or active as BlnPassive says.
''' Each public operation clears StrLog first and then writes what it did into it, with the
''' reason on failure, instead of throwing to the caller. The password is never logged.
''' Remote paths are taken relative to the login folder; a leading "/" is dropped.
''' </summary>
Public Class ClsWinSCPvb

    Dim mstrHost As String = ""
    Public Property StrHost As String
        Get
            Return mstrHost
        End Get
        Set(value As String)
            mstrHost = value
        End Set
    End Property


    ''' <summary>
    ''' The user name. A blank name leaves FtpWebRequest to log in as anonymous.
    ''' </summary>
    Dim mstrAcct1 As String = ""
    Public Property StrAcct1 As String
        Get
            Return mstrAcct1
        End Get
        Set(value As String)
            mstrAcct1 = value
        End Set
    End Property


    ''' <summary>
    ''' The password.
    ''' </summary>
    Dim mstrAcct2 As String = ""
    Public Property StrAcct2 As String
        Get
            Return mstrAcct2
        End Get
        Set(value As String)
            mstrAcct2 = value
        End Set
    End Property


    Dim mblnPassive As Boolean = True
    Public Property BlnPassive As Boolean
        Get
            Return mblnPassive
        End Get
        Set(value As Boolean)
            mblnPassive = value
        End Set
    End Property


    ''' <summary>
    ''' When on, StrLog also gets the request URI, the transfer mode and the server's replies.
    ''' When off it holds only the outcome lines and the error reasons.
    ''' </summary>
    Dim mblnSessionLogging As Boolean = False
    Public Property BlnSessionLogging As Boolean
        Get
            Return mblnSessionLogging
        End Get
        Set(value As Boolean)
            mblnSessionLogging = value
        End Set
    End Property


    Dim mintPort As Integer = 21
    Public Property IntPort As Integer
        Get
            Return mintPort
        End Get
        Set(value As Integer)
            mintPort = value
        End Set
    End Property


    ''' <summary>
    ''' The log of the last operation only: what was done, and the reason when it failed.
    ''' </summary>
    Dim mstrLog As String = ""
    Public ReadOnly Property StrLog As String
        Get
            Return mstrLog
        End Get
    End Property


    Public Sub New()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrLog = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' Logs in and lists the login folder. True only when the listing came back.
    ''' </summary>
    Public Function TestFTPCnn() As Boolean
        Try
            ClearLog()
            AddToLog("Connect to " & mstrHost & ":" & mintPort & " as " & mstrAcct1 & ".")

            Dim pobjRequest As FtpWebRequest = CreateRequest("", WebRequestMethods.Ftp.ListDirectory)
            Dim pintCount As Integer = 0
            Using pobjResponse As FtpWebResponse = CType(pobjRequest.GetResponse(), FtpWebResponse)
                Using pobjReader As New StreamReader(pobjResponse.GetResponseStream())
                    pintCount = SplitListing(pobjReader.ReadToEnd()).Count
                End Using
                LogResponse(pobjResponse)
            End Using

            AddToLog("Connected; " & pintCount & " entries in the login folder.")
            Return True
        Catch ex As Exception
            AddError(ex)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Downloads one file. The result is a Boolean so that callers storing it in an Integer
    ''' get -1 for success and 0 for failure.
    ''' </summary>
    Public Function GetFile(pstrRemotePathFile As String, pstrLocalPathFile As String) As Boolean
        Try
            ClearLog()
            InternalGetFile(pstrRemotePathFile, pstrLocalPathFile)
            Return True
        Catch ex As Exception
            AddError(ex)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Downloads every file in the remote folder whose name matches the mask (case-insensitive,
    ''' "*" and "?" wildcards, a trailing ".*" also matches names without a dot). The folder may
    ''' be given with or without a trailing "/". Returns the number of files downloaded; 0 means
    ''' none matched or the folder could not be listed. A matched file that fails is logged with
    ''' "***" and the rest are still fetched.
    ''' </summary>
    Public Function MGetFiles(pstrRemoteFolder As String, pstrMask As String, pstrLocalFolder As String) As Integer
        Dim pintCount As Integer = 0
        Try
            ClearLog()

            Dim pstrFolder As String = FolderPath(pstrRemoteFolder)
            Dim pobjMask As Regex = MaskToRegex(pstrMask)
            AddToLog("List " & pstrFolder & " for " & pstrMask & ".")

            Dim pobjRequest As FtpWebRequest = CreateRequest(pstrFolder, WebRequestMethods.Ftp.ListDirectory)
            Dim plstNames As List(Of String)
            Using pobjResponse As FtpWebResponse = CType(pobjRequest.GetResponse(), FtpWebResponse)
                Using pobjReader As New StreamReader(pobjResponse.GetResponseStream())
                    plstNames = SplitListing(pobjReader.ReadToEnd())
                End Using
                LogResponse(pobjResponse)
            End Using

            For Each pstrEntry As String In plstNames
                ' Some servers list "folder/name" rather than "name".
                Dim pstrName As String = pstrEntry.Substring(pstrEntry.LastIndexOf("/"c) + 1)
                If pstrName.Length = 0 OrElse Not pobjMask.IsMatch(pstrName) Then Continue For

                Try
                    If pintCount = 0 AndAlso pstrLocalFolder.Length > 0 AndAlso Not Directory.Exists(pstrLocalFolder) Then
                        Directory.CreateDirectory(pstrLocalFolder)
                    End If
                    InternalGetFile(pstrFolder & pstrName, Path.Combine(pstrLocalFolder, pstrName))
                    pintCount += 1
                Catch ex As Exception
                    AddError(ex)
                End Try
            Next

            AddToLog(pintCount & " file(s) matching " & pstrMask & " downloaded.")
            Return pintCount
        Catch ex As Exception
            AddError(ex)
            Return pintCount
        End Try
    End Function


    Public Function PutFile(pstrLocalPathFile As String, pstrRemotePathFile As String) As Boolean
        Try
            ClearLog()
            AddToLog("Upload " & pstrLocalPathFile & " to " & pstrRemotePathFile & ".")

            If Not File.Exists(pstrLocalPathFile) Then
                Throw New FileNotFoundException("Local file not found: " & pstrLocalPathFile)
            End If

            Dim pobjRequest As FtpWebRequest = CreateRequest(pstrRemotePathFile, WebRequestMethods.Ftp.UploadFile)
            Dim plngBytes As Long = 0
            Using pobjFile As FileStream = File.OpenRead(pstrLocalPathFile)
                plngBytes = pobjFile.Length
                pobjRequest.ContentLength = plngBytes
                Using pobjStream As Stream = pobjRequest.GetRequestStream()
                    pobjFile.CopyTo(pobjStream)
                End Using
            End Using
            Using pobjResponse As FtpWebResponse = CType(pobjRequest.GetResponse(), FtpWebResponse)
                LogResponse(pobjResponse)
            End Using

            AddToLog("Uploaded " & plngBytes & " bytes.")
            Return True
        Catch ex As Exception
            AddError(ex)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The folder may be given with or without a trailing "/".
    ''' </summary>
    Public Function DeleteRemoteFile(pstrRemoteFolder As String, pstrFile As String) As Boolean
        Try
            ClearLog()

            Dim pstrRemotePathFile As String = FolderPath(pstrRemoteFolder) & pstrFile
            AddToLog("Delete " & pstrRemotePathFile & ".")

            Dim pobjRequest As FtpWebRequest = CreateRequest(pstrRemotePathFile, WebRequestMethods.Ftp.DeleteFile)
            Using pobjResponse As FtpWebResponse = CType(pobjRequest.GetResponse(), FtpWebResponse)
                LogResponse(pobjResponse)
            End Using

            AddToLog("Deleted.")
            Return True
        Catch ex As Exception
            AddError(ex)
            Return False
        End Try
    End Function


#Region "Internal"

    Private Sub ClearLog()
        mstrLog = ""
    End Sub


    Private Sub AddToLog(pstrMessage As String)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Logs the reason for a failure. When the server refused the command, its own reply is the
    ''' reason (for example "530 Login incorrect."); otherwise the exception text is.
    ''' </summary>
    Private Sub AddError(ex As Exception)
        Try
            Dim pstrReason As String = ex.Message
            Dim pobjWebEx As WebException = TryCast(ex, WebException)
            If pobjWebEx IsNot Nothing Then
                Dim pobjResponse As FtpWebResponse = TryCast(pobjWebEx.Response, FtpWebResponse)
                If pobjResponse IsNot Nothing Then
                    If pobjResponse.StatusDescription IsNot Nothing AndAlso pobjResponse.StatusDescription.Trim().Length > 0 Then
                        pstrReason = "The server refused the request: " & pobjResponse.StatusDescription.Trim()
                    End If
                    pobjResponse.Close()
                End If
            End If
            If ex.InnerException IsNot Nothing Then pstrReason += " (" & ex.InnerException.Message & ")"
            AddToLog("*** " & pstrReason)
        Catch ex2 As Exception
            AddToLog("*** " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' With session logging on, writes the server's banner, welcome, status and exit replies.
    ''' </summary>
    Private Sub LogResponse(pobjResponse As FtpWebResponse)
        Try
            If Not mblnSessionLogging Then Exit Sub
            If Not String.IsNullOrEmpty(pobjResponse.BannerMessage) Then AddToLog("..." & pobjResponse.BannerMessage.Trim())
            If Not String.IsNullOrEmpty(pobjResponse.WelcomeMessage) Then AddToLog("..." & pobjResponse.WelcomeMessage.Trim())
            If Not String.IsNullOrEmpty(pobjResponse.StatusDescription) Then AddToLog("..." & pobjResponse.StatusDescription.Trim())
            If Not String.IsNullOrEmpty(pobjResponse.ExitMessage) Then AddToLog("..." & pobjResponse.ExitMessage.Trim())
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Builds ftp://host:port/path for one request. The path is relative to the login folder,
    ''' so a leading "/" is dropped; only "%", "#" and "?" are escaped, as the URI would
    ''' otherwise cut the name there.
    ''' </summary>
    Private Function CreateRequest(pstrRemotePath As String, pstrMethod As String) As FtpWebRequest
        Dim pstrPath As String = pstrRemotePath.TrimStart("/"c).Replace("%", "%25").Replace("#", "%23").Replace("?", "%3F")
        Dim pstrUri As String = "ftp://" & mstrHost.Trim() & ":" & mintPort & "/" & pstrPath

        If mblnSessionLogging Then
            AddToLog("..." & pstrMethod & " " & pstrUri & If(mblnPassive, " (passive)", " (active)"))
        End If

        Dim pobjRequest As FtpWebRequest = CType(WebRequest.Create(New Uri(pstrUri)), FtpWebRequest)
        pobjRequest.Method = pstrMethod
        If mstrAcct1.Length > 0 Then pobjRequest.Credentials = New NetworkCredential(mstrAcct1, mstrAcct2)
        pobjRequest.UsePassive = mblnPassive
        pobjRequest.UseBinary = True
        pobjRequest.KeepAlive = False
        ' A system HTTP proxy cannot carry FTP requests.
        pobjRequest.Proxy = Nothing
        Return pobjRequest
    End Function


    ''' <summary>
    ''' Downloads one file and throws on failure. The local file is created only once the
    ''' server has started sending, and a file left incomplete by an error is removed.
    ''' </summary>
    Private Sub InternalGetFile(pstrRemotePathFile As String, pstrLocalPathFile As String)
        Dim pblnCreated As Boolean = False
        Try
            AddToLog("Download " & pstrRemotePathFile & " to " & pstrLocalPathFile & ".")

            Dim pobjRequest As FtpWebRequest = CreateRequest(pstrRemotePathFile, WebRequestMethods.Ftp.DownloadFile)
            Dim plngBytes As Long = 0
            Using pobjResponse As FtpWebResponse = CType(pobjRequest.GetResponse(), FtpWebResponse)
                Using pobjStream As Stream = pobjResponse.GetResponseStream()
                    Using pobjFile As New FileStream(pstrLocalPathFile, FileMode.Create, FileAccess.Write)
                        pblnCreated = True
                        pobjStream.CopyTo(pobjFile)
                        plngBytes = pobjFile.Length
                    End Using
                End Using
                LogResponse(pobjResponse)
            End Using

            AddToLog("Downloaded " & plngBytes & " bytes.")
        Catch ex As Exception
            If pblnCreated Then
                Try
                    File.Delete(pstrLocalPathFile)
                Catch ex2 As Exception
                End Try
            End If
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' "" stays "" (the login folder); any other folder gets exactly one trailing "/".
    ''' </summary>
    Private Function FolderPath(pstrFolder As String) As String
        Dim pstrResult As String = pstrFolder.Trim().TrimEnd("/"c)
        If pstrResult.Length = 0 Then Return ""
        Return pstrResult & "/"
    End Function


    Private Function SplitListing(pstrListing As String) As List(Of String)
        Dim plstNames As New List(Of String)
        For Each pstrLine As String In pstrListing.Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If pstrLine.Trim().Length > 0 Then plstNames.Add(pstrLine.Trim())
        Next
        Return plstNames
    End Function


    ''' <summary>
    ''' Turns a file mask such as "HL*.CSV" into a case-insensitive regular expression. As in
    ''' Windows, a mask ending in ".*" also matches names with no extension, so "*.*" matches
    ''' every file.
    ''' </summary>
    Private Function MaskToRegex(pstrMask As String) As Regex
        Dim pstrMaskUse As String = pstrMask.Trim()
        If pstrMaskUse.Length = 0 Then pstrMaskUse = "*"

        Dim pblnAnyExtension As Boolean = pstrMaskUse.EndsWith(".*")
        If pblnAnyExtension Then pstrMaskUse = pstrMaskUse.Substring(0, pstrMaskUse.Length - 2)

        Dim pstrPattern As String = ""
        For Each pchr As Char In pstrMaskUse
            Select Case pchr
                Case "*"c
                    pstrPattern += ".*"
                Case "?"c
                    pstrPattern += "."
                Case Else
                    pstrPattern += Regex.Escape(pchr.ToString())
            End Select
        Next
        If pblnAnyExtension Then pstrPattern += "(\..*)?"

        Return New Regex("^" & pstrPattern & "$", RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
    End Function

#End Region

End Class
