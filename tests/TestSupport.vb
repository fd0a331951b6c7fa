' Provides two disposable fixtures for the tests. DialogWatcher uses a timer to close and record
' modal dialogs that test code opens. FtpHost runs a local FTP server process over a temporary
' folder and points the program's host settings at it. Parallel test runs are off for the
' assembly, so tests that change the shared ObjSettings run one at a time.
Imports System.Net
Imports System.Net.Sockets
Imports System.Diagnostics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes the dialogs a test's action opens (message boxes and forms shown modally) and keeps their
''' titles and texts, so that a test can see what the program showed without a hand to click.
''' </summary>
Public Class DialogWatcher
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Public Handler As Func(Of Form, Boolean)
    ''' <summary>
    ''' A WinForms timer ticks on the UI message loop, and a modal dialog pumps its own loop, so
    ''' Tick still fires while ShowDialog blocks the test.
    ''' </summary>
    Private WithEvents mtmr As New Timer With {.Interval = 150}
    Private ReadOnly mlstKeep As New List(Of Form)

    Public Sub New(Optional pHandler As Func(Of Form, Boolean) = Nothing)
        Handler = pHandler
        ' Forms open before the watcher starts are never closed.
        For Each f As Form In Application.OpenForms
            mlstKeep.Add(f)
        Next
        mtmr.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles mtmr.Tick
        ' The list is copied because closing a form removes it from OpenForms mid-loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If mlstKeep.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
            ' A handler that returns True takes over the form, which is then neither recorded nor
            ' closed.
            If Handler IsNot Nothing AndAlso Handler(f) Then Continue For
            Seen.Add(f.Text & ": " & String.Join(" ", AllText(f)))
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Works depth-first: each child's non-empty text comes before its own children's, and the root
    ''' control's text is left out.
    ''' </summary>
    Public Shared Function AllText(c As Control) As List(Of String)
        Dim lst As New List(Of String)
        For Each child As Control In c.Controls
            If child.Text <> "" Then lst.Add(child.Text)
            lst.AddRange(AllText(child))
        Next
        Return lst
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmr.Stop()
        mtmr.Dispose()
    End Sub
End Class

''' <summary>
''' The host stand-in: Debian's pyftpdlib serving a copy of stubs/host on a free port of 127.0.0.1.
''' </summary>
Public Class FtpHost
    Implements IDisposable
    Public ReadOnly Port As Integer
    Public ReadOnly Root As String
    Public Const User As String = "norleno"
    Public Const Password As String = "norleno"
    Private ReadOnly mproc As Process

    Public Sub New(Optional pblnCopySample As Boolean = True)
        Root = Path.Combine(Path.GetTempPath(), "ftphost" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Root)
        If pblnCopySample Then CopyFolder(Path.Combine(RepoRoot(), "stubs", "host"), Root)
        ' Port 0 lets the system pick a free port, and the listener stops so the server process
        ' can bind that port.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        mproc = Process.Start(New ProcessStartInfo("/usr/bin/python3",
            $"-m pyftpdlib -i 127.0.0.1 -p {Port} -u {User} -P {Password} -d ""{Root}"" -w") With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        mproc.BeginErrorReadLine()
        mproc.BeginOutputReadLine()
        ' Polls up to 50 times, 100 ms apart (about five seconds), until a connection succeeds.
        For i = 1 To 50
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                    Exit For
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Points the program's host settings at this server.</summary>
    Public Sub UseInSettings(Optional pstrPassword As String = Password)
        ObjSettings.StrHostFTPSite = "127.0.0.1"
        ObjSettings.StrHostFTPPort = Port.ToString()
        ObjSettings.StrHostUsername = User
        ' The optional password lets a test use one the server will refuse.
        ObjSettings.StrHostPassword = pstrPassword
        ObjSettings.BlnHostUsePassive = True
        ObjSettings.BlnHostUseInternal = False
    End Sub

    Public Shared Function RepoRoot() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the test binaries' folder to the first ancestor that holds a stubs folder.
        While d IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    Private Shared Sub CopyFolder(pstrFrom As String, pstrTo As String)
        If Not Directory.Exists(pstrFrom) Then Return
        ' Folders are created first so every copy target exists, and paths are mapped by replacing
        ' the source prefix.
        For Each dir As String In Directory.GetDirectories(pstrFrom, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(dir.Replace(pstrFrom, pstrTo))
        Next
        For Each f As String In Directory.GetFiles(pstrFrom, "*", SearchOption.AllDirectories)
            File.Copy(f, f.Replace(pstrFrom, pstrTo), True)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Kill errors, such as the process having already exited, are swallowed.
            mproc.Kill()
        Catch ex As Exception
        End Try
    End Sub
End Class
