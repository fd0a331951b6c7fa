Imports System.IO.Compression

Public Class FtpZipTests
    ''' <summary>
    ''' Loopback client for the test host in passive mode; session logging fills StrLog, which the
    ''' assertions print on failure and search for server replies.
    ''' </summary>
    Private Function Client(host As FtpHost, Optional pstrPassword As String = FtpHost.Password) As ClsWinSCPvb
        Return New ClsWinSCPvb With {.StrHost = "127.0.0.1", .IntPort = host.Port, .StrAcct1 = FtpHost.User,
                                     .StrAcct2 = pstrPassword, .BlnPassive = True, .BlnSessionLogging = True}
    End Function

    <Fact>
    Public Sub FtpClientTestsGetsListsPutsAndDeletes()
        Using host As New FtpHost(False)
            Directory.CreateDirectory(Path.Combine(host.Root, "DO"))
            File.WriteAllText(Path.Combine(host.Root, "DO", "C000101.OSH"), "one")
            File.WriteAllText(Path.Combine(host.Root, "DO", "C000102.OSH"), "two")
            File.WriteAllText(Path.Combine(host.Root, "DO", "HOTLST.CSV"), "ID")
            ' A unique temporary folder receives the downloads.
            Dim local = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(local)
            Dim ftp = Client(host)

            Assert.True(ftp.TestFTPCnn(), ftp.StrLog)
            Assert.True(ftp.GetFile("/DO/HOTLST.CSV", Path.Combine(local, "HOTLST.CSV")), ftp.StrLog)
            Assert.Equal("ID", File.ReadAllText(Path.Combine(local, "HOTLST.CSV")))
            ' Returns how many files matched: the two C*.OSH files, not HOTLST.CSV.
            Assert.Equal(2, ftp.MGetFiles("/DO/", "C*.OSH", local))
            Assert.Equal("two", File.ReadAllText(Path.Combine(local, "C000102.OSH")))
            Assert.True(ftp.PutFile(Path.Combine(local, "C000101.OSH"), "/DO/UP.RCV"), ftp.StrLog)
            Assert.Equal("one", File.ReadAllText(Path.Combine(host.Root, "DO", "UP.RCV")))
            ' Takes folder and file name apart, unlike GetFile and PutFile, which take full paths.
            Assert.True(ftp.DeleteRemoteFile("/DO", "UP.RCV"), ftp.StrLog)
            Assert.False(File.Exists(Path.Combine(host.Root, "DO", "UP.RCV")))
            ' A missing remote file returns False and leaves no local file behind.
            Assert.False(ftp.GetFile("/DO/MISSING.DAT", Path.Combine(local, "MISSING.DAT")))
            Assert.False(File.Exists(Path.Combine(local, "MISSING.DAT")))
        End Using
    End Sub

    <Fact>
    Public Sub FtpClientRefusedWithAWrongPasswordGivesTheReason()
        Using host As New FtpHost(False)
            Dim ftp = Client(host, "wrong")
            Assert.False(ftp.TestFTPCnn())
            ' 530 is the FTP reply for a refused login, so the log carries the server's reason.
            Assert.Contains("530", ftp.StrLog)
        End Using
    End Sub

    <Fact>
    Public Sub ZipIsUnzippedOverExistingFiles()
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "src"))
        File.WriteAllText(Path.Combine(dir, "src", "S000012.PRC"), "000101,123456,1,1.00,2.05,0,0,3.50")
        ZipFile.CreateFromDirectory(Path.Combine(dir, "src"), Path.Combine(dir, "S000012.ZIP"))
        ' A file of the same name is already in the target folder; unzipping must replace it.
        File.WriteAllText(Path.Combine(dir, "S000012.PRC"), "old")
        Assert.True(New ClsWinZip().UnzipFile(Path.Combine(dir, "S000012.ZIP"), dir))
        Assert.Equal("000101,123456,1,1.00,2.05,0,0,3.50", File.ReadAllText(Path.Combine(dir, "S000012.PRC")))
        ' A file that is not a zip gives False rather than an exception.
        Assert.False(New ClsWinZip().UnzipFile(Path.Combine(dir, "S000012.PRC"), dir))
    End Sub
End Class
