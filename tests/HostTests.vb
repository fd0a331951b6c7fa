Imports System.Data.SQLite
Imports System.Drawing

''' <summary>
''' The host jobs of the main window against the FTP stand-in (stubs/host served by FtpHost), with the
''' sample's settings: salesman 12, alternate salesman 14, pricing, office files and classes on.
''' </summary>
Public Class HostTests

    ''' <summary>
    ''' Each host file whose load the main window records. OpenMain clears every entry listed here,
    ''' so the dates and counts a test asserts come from its own loads and not from an earlier test.
    ''' The names S12.PRC and S14.PRC follow the salesman and alternate numbers set below.
    ''' </summary>
    Private Shared ReadOnly FileNames As String() = {"CUSTS.DAT", "SCANS.DAT", "ITEMS.DAT", "CLASSES.DAT", "CUSTS.JS", "SCANS.JS",
        "ITEMS.JS", "CLASSES.JS", "S12.PRC", "S14.PRC", "DOOG.PDF", "HOTLST.CSV", "S12.DOR", "VOIDS.CSV"}

    ''' <summary>Points the settings at the stand-in, forgets earlier loads and opens the main window.</summary>
    Private Shared Function OpenMain(host As FtpHost) As frmDEPmain
        ' UseInSettings runs first, and the assignments after it override values an earlier test
        ' may have left in the shared ObjSettings.
        host.UseInSettings()
        ObjSettings.StrHostCALRODORFolder = "/QDLS/CALRODORExp"
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ObjSettings.StrAltSRNos = "14"
        ObjSettings.StrImportItemFile = "ITEMS"
        ObjSettings.StrCatsToExclude = ""
        ObjSettings.BlnShowPricing = True
        ObjSettings.BlnCALRODOROffice = True
        ObjSettings.BlnCALRODORClasses = True
        ' JSON, zipped DO files, the start-up connection test and auto-update are all turned off,
        ' so opening the window makes no host request of its own. Tests that need one of these
        ' switch it on after OpenMain.
        ObjSettings.BlnJSONFiles = False
        ObjSettings.BlnZipDOFiles = False
        ObjSettings.BlnTestCnnOnStart = False
        ObjSettings.BlnAutoUpdateFiles = False
        For Each n In FileNames
            ObjSettings.ObjDatabase.ClearFile(n)
        Next
        ' DoEvents pumps the message queue so the window's start-up handlers finish before a test
        ' clicks anything.
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Each query opens its own connection on the application's database, so it reads whatever the
    ''' imports have committed. ExecuteScalar returns the first column of the first row.
    ''' </summary>
    Private Shared Function Scalar(sql As String) As Object
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Dim cmd = cnn.CreateCommand()
            cmd.CommandText = sql
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Count(sql As String) As Long
        ' SQLite returns count(*) as a boxed 64-bit integer, and CLng unboxes it for comparison
        ' with Long literals.
        Return CLng(Scalar(sql))
    End Function

    ''' <summary>
    ''' A loaded panel shows today's date, an exact count text such as "24/16", and a green count
    ''' label. Any one of the three failing fails the test.
    ''' </summary>
    Private Shared Sub AssertPanel(dateLabel As Label, countLabel As Label, expected As String)
        Assert.Equal(Today, CDate(dateLabel.Text))
        Assert.Equal(expected, countLabel.Text)
        Assert.Equal(Color.Green, countLabel.ForeColor)
    End Sub

    <Fact>
    Public Sub HostConnectSavesTheHostSettings()
        ' The watcher passes each opened form to this function. Only the host dialog is filled in
        ' and saved; returning False for any other form leaves that form to the watcher.
        Using host As New FtpHost(), w As New DialogWatcher(
            Function(f)
                Dim h = TryCast(f, FrmDEPHost)
                If h Is Nothing Then Return False
                h.txtFTPSite.Text = "127.0.0.1"
                h.txtFTPPort.Text = host.Port.ToString()
                h.txtUsername.Text = FtpHost.User
                h.txtPassword.Text = FtpHost.Password
                h.chkPassive.Checked = True
                h.btnSave.PerformClick()
                Return True
            End Function)
            Dim frm = OpenMain(host)
            ' The password is spoiled after opening, so the stored values checked below can only
            ' have come from the dialog's Save.
            ObjSettings.StrHostPassword = "wrong"
            frm.HostConnectToolStripMenuItem.PerformClick()
            ' A fresh ClsDEPSettings reads what was persisted, not the shared in-memory settings
            ' the dialog also touched.
            Dim stored As New ClsDEPSettings()
            Assert.True(stored.LoadHostSettings())
            Assert.Equal(host.Port.ToString(), stored.StrHostFTPPort)
            Assert.Equal(FtpHost.Password, stored.StrHostPassword)
            Assert.Equal("/QDLS/CALRODORExp", stored.StrHostCALRODORFolder)
            ' The saved settings must also connect, which is why the online picture is checked.
            frm.btnTestCnn.PerformClick()
            Assert.True(frm.picCnnOnline.Visible)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub VerifyConnectionShowsOnlineOrTheReason()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            frm.btnTestCnn.PerformClick()
            Assert.True(frm.picCnnOnline.Visible)
            Assert.Contains("Connection", frm.rtbNotes.Text)
            ' With a wrong password the host refuses the login. 530 is the FTP reply code for "not
            ' logged in", and it should reach the notes.
            host.UseInSettings("wrong")
            frm.btnTestCnn.PerformClick()
            Assert.True(frm.picCnnOffline.Visible)
            Assert.Contains("530", frm.rtbNotes.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UpdateAllFillsEveryPanel()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            ' Unchecking the exclusion lets Update All load prices and DO files as well.
            frm.chkExcludePricing.Checked = False
            frm.btnUpdateAll.PerformClick()
            AssertPanel(frm.lblCustDate, frm.lblCustCnt, "5")
            AssertPanel(frm.lblScanDate, frm.lblScanCnt, "18")
            AssertPanel(frm.lblItemDate, frm.lblItemCnt, "8")
            ' The two numbers are the line counts of S12.PRC and S14.PRC. Together they match the
            ' 40 price rows checked below (24 + 16).
            AssertPanel(frm.lblPriceDate, frm.lblPriceCnt, "24/16")
            AssertPanel(frm.lblDODate, frm.lblDOCnt, "3")
            ' 17 classes match the line count recorded for CLASSES.DAT when it is imported through
            ' its own button.
            Assert.Equal(17L, Count("select count(*) from classes"))
            Assert.Equal(40L, Count("select count(*) from price"))
            Assert.Equal(2L, Count("select count(*) from hotlists"))
            Assert.Equal(6L, Count("select count(*) from hotlistitems"))
            Assert.Equal(5L, Count("select count(distinct custnum) from custhist"))
            Assert.Equal(4L, Count("select count(*) from voids"))
            Assert.Equal("FIZZCO BEVERAGE CO", Scalar("select ClsName from classes where ClassType = 'BR' and ClsNum = 'FIZZCO'"))
            ' One message: the download log of this update.
            Assert.Equal(1, w.Seen.Count)
            Assert.Contains("CUSTS.DAT file downloaded", frm.rtbNotes.Text)
            Assert.Contains("S14.PRC zip file downloaded", frm.rtbNotes.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UpdateAllExcludingPricingSkipsPricesAndHistory()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            ' With pricing excluded, the price and DO panels keep "Never", the text shown for a
            ' file with no recorded load.
            frm.chkExcludePricing.Checked = True
            frm.btnUpdateAll.PerformClick()
            AssertPanel(frm.lblCustDate, frm.lblCustCnt, "5")
            AssertPanel(frm.lblItemDate, frm.lblItemCnt, "8")
            Assert.Equal("Never", frm.lblPriceDate.Text)
            Assert.Equal("Never", frm.lblDODate.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EachUpdateButtonFillsItsPanel()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            frm.btnCustUpdate.PerformClick()
            AssertPanel(frm.lblCustDate, frm.lblCustCnt, "5")
            frm.btnScanUpdate.PerformClick()
            AssertPanel(frm.lblScanDate, frm.lblScanCnt, "18")
            ' The progress label still names the step that ran last.
            Assert.Equal("Scans", frm.lblPbar.Text)
            ' Items first, then classes: the class file is recorded when its own import ends.
            frm.btnItemUpdate.PerformClick()
            AssertPanel(frm.lblItemDate, frm.lblItemCnt, "8")
            ' The database object is indexed by file name, and IntLines holds the recorded line
            ' count as text.
            Assert.Equal("17", ObjSettings.ObjDatabase("CLASSES.DAT").IntLines)
            frm.btnPriceUpdate.PerformClick()
            AssertPanel(frm.lblPriceDate, frm.lblPriceCnt, "24/16")
            ' The downloaded price file is removed from the local import folder once its import
            ' ends.
            Assert.False(File.Exists(ObjSettings.StrLocalImportPath & gstrPathSep & "S14.PRC"))
            frm.btnDOUpdate.PerformClick()
            AssertPanel(frm.lblDODate, frm.lblDOCnt, "3")
            ' The order guide, unlike the price file, is kept at its own path after download.
            Assert.True(File.Exists(ObjSettings.StrDOOGPathFile))
            ' Ten history rows come from this DO update. The host log must not show the
            ' alternate-salesman history step.
            Assert.Equal(10L, Count("select count(*) from custhist"))
            Assert.DoesNotContain("Alt CustHistory", ObjSettings.ObjHostServer.StrHostLog)
            Assert.DoesNotContain("Failed", frm.rtbNotes.Text)
            ' A single update button shows no message box at all, unlike Update All with its
            ' download log.
            Assert.Empty(w.Seen)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AMalformedPriceLineIsSkippedAndTheRestOfTheFileLoads()
        Using host As New FtpHost(), w As New DialogWatcher()
            ' host.Root is the local folder the host serves. The file is edited before the window
            ' opens, so the next download takes the changed copy.
            Dim strPrc = Path.Combine(host.Root, "QDLS", "CALRODOREXP", "OUT", "S12.PRC")
            Dim lstLines = File.ReadAllLines(strPrc).ToList()
            ' The inserted third line has a field with text after its closing quote. It still
            ' counts in the panel's line total (25 instead of 24), while the 8 rows of customer
            ' 100003 show that the lines after it still load.
            lstLines.Insert(2, "100001,""200199""x,2,1.00,1.00,0.00,0.00,1.00")
            File.WriteAllLines(strPrc, lstLines)
            Dim frm = OpenMain(host)
            frm.btnPriceUpdate.PerformClick()
            AssertPanel(frm.lblPriceDate, frm.lblPriceCnt, "25/16")
            Assert.Equal(8L, Count("select count(*) from price where CustNum = '100003'"))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AFileMissingOnTheHostLeavesAMessage()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            frm.btnCustUpdate.PerformClick()
            Dim office = Path.Combine(host.Root, "QDLS", "CALRODOREXP", "DACOFF")
            ' The first click loaded 5 customers. The file is then removed, so the second download
            ' fails and the table keeps its earlier 5 rows.
            File.Delete(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "OUT", "CUSTS.DAT"))
            frm.btnCustUpdate.PerformClick()
            Assert.Contains("*** Failed to download CUSTS.DAT", frm.rtbNotes.Text)
            Assert.Equal(5L, Count("select count(*) from custs"))
            ' A zipped hot list that does not unpack.
            ObjSettings.BlnZipDOFiles = True
            ' A text file under the zip name makes unpacking fail once zipped DO files are
            ' switched on.
            File.WriteAllText(Path.Combine(office, "HOTLST.ZIP"), "not a zip")
            frm.btnDOUpdate.PerformClick()
            Assert.Contains("Failed to download hot list", frm.rtbNotes.Text)
            ObjSettings.BlnZipDOFiles = False
            ' Zipping is switched off again so the next failure comes from the missing order guide
            ' alone.
            File.Delete(Path.Combine(office, "DOOG.PDF"))
            frm.btnDOUpdate.PerformClick()
            Assert.Contains("Couldn't download order guide", frm.rtbNotes.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AutoUpdateLoadsStaleFilesOnceWhenTheHostLacksOne()
        Using host As New FtpHost(), w As New DialogWatcher()
            ' Without its control file the history stays stale after every load.
            File.Delete(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "DACOFF", "S12", "S12.DOR"))
            Dim frm = OpenMain(host)
            ' These settings change only after the first window has opened. Only the second
            ' window, opened below, starts with auto-update on.
            ObjSettings.BlnCALRODORClasses = False
            ObjSettings.BlnAutoUpdateFiles = True
            frm.Close()
            frm = New frmDEPmain()
            frm.Show()
            Application.DoEvents()
            AssertPanel(frm.lblItemDate, frm.lblItemCnt, "8")
            AssertPanel(frm.lblCustDate, frm.lblCustCnt, "5")
            AssertPanel(frm.lblScanDate, frm.lblScanCnt, "18")
            ' The DO panel stays "Never" because the missing control file leaves the history
            ' stale.
            AssertPanel(frm.lblPriceDate, frm.lblPriceCnt, "24")
            Assert.Equal("Never", frm.lblDODate.Text)
            frm.Close()
            ' The shared setting is put back so later windows do not update on start.
            ObjSettings.BlnAutoUpdateFiles = False
        End Using
    End Sub

    <Fact>
    Public Sub JsonFilesFillItemQuantitiesAndCountScansOnce()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            ObjSettings.BlnJSONFiles = True
            frm.btnScanUpdate.PerformClick()
            ' A second scan load with JSON on leaves the count at 18, so a repeat load replaces
            ' the rows instead of adding to them.
            frm.btnScanUpdate.PerformClick()
            AssertPanel(frm.lblScanDate, frm.lblScanCnt, "18")
            frm.btnItemUpdate.PerformClick()
            ' Every one of the 8 items gets a quantity on hand from the JSON files.
            Assert.Equal(8L, Count("select count(*) from items where SSUQOH <> ''"))
            ObjSettings.BlnJSONFiles = False
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExcludedCategoriesMatchWholeCodes()
        Using host As New FtpHost(), w As New DialogWatcher()
            Dim frm = OpenMain(host)
            ObjSettings.StrImportItemFile = "Items"
            ' "2,3" removes nothing, because codes are compared whole and not as prefixes of 20 or
            ' 30.
            ObjSettings.StrCatsToExclude = "2,3"
            frm.btnItemUpdate.PerformClick()
            Assert.Equal(8L, Count("select count(*) from items"))
            ' "20, 30", with a space, removes 5 of the 8 items, so each entry is trimmed before
            ' comparison.
            ObjSettings.StrCatsToExclude = "20, 30"
            frm.btnItemUpdate.PerformClick()
            Assert.Equal(3L, Count("select count(*) from items"))
            ObjSettings.StrCatsToExclude = ""
            ObjSettings.StrImportItemFile = "ITEMS"
            ' This clears the entry recorded under the mixed-case name set above, which FileNames
            ' does not list.
            ObjSettings.ObjDatabase.ClearFile("Items.DAT")
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TestTransfersHandBackTheirError()
        Using host As New FtpHost()
            host.UseInSettings()
            ' The FTP class is driven directly, without a window. The error and log strings are
            ' filled through their ByRef parameters.
            Dim ftp As New ClsFTPUploadV6()
            Dim err As String = "", log As String = ""
            Assert.False(ftp.TestDownload(Path.GetTempFileName(), "NOSUCH.DAT", err, log))
            Assert.Contains("Failed to download file", err)
            Assert.Contains("***", log)
            err = "" : log = ""
            ' The local path does not exist, so the upload fails before anything is sent.
            Assert.False(ftp.TestUpload("/nonexistent/X.DAT", "X.DAT", "IN", err, log))
            Assert.Contains("Failed to upload file", err)
        End Using
    End Sub

    <Fact>
    Public Sub ActivatingWithACustomerNumberSetsCustomerMode()
        ' The customer number is saved here and restored after the host is disposed, because
        ' ObjSettings outlives this test.
        Dim custNo = ObjSettings.StrCustNo
        Using host As New FtpHost()
            host.UseInSettings()
            ObjSettings.IntModeIndex = 0
            ObjSettings.StrCustNo = "100001"
            ObjSettings.ObjHostServer.ActivateAccount()
            ' Activating with a customer number set moves the mode index from 0 to 1.
            Assert.Equal(1, ObjSettings.IntModeIndex)
        End Using
        ObjSettings.StrCustNo = custNo
    End Sub
End Class
