Imports System.Data.SQLite

''' <summary>
''' Collection devices: the editors' scanner dump and clear, Passthrough, Load From Telxon, and the
''' quantity scan sheet, driven from the main window.
''' </summary>
Public Class DeviceTests

    ''' <summary>
    ''' Opens a main window for each test. DoEvents runs the window's pending messages, so whatever
    ''' its showing queued is done before the test clicks anything.
    ''' </summary>
    Private Shared Function OpenMain() As frmDEPmain
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Clicks the Yes button of a message box; False when the form has none.</summary>
    Private Shared Function ClickYes(f As Form) As Boolean
        For Each c As Control In f.Controls
            ' Button texts may carry an "&" mnemonic marker, as in "&Yes". It is removed before
            ' comparing, so both spellings match. Only the form's direct child controls are
            ' searched.
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = "Yes" Then
                CType(c, Button).PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>The texts of the message boxes closed by the last ActOn handler.</summary>
    Private Shared ReadOnly mlstMessages As New List(Of String)

    ''' <summary>
    ''' A DialogWatcher handler: runs the action once on the first shown form of type T, after the
    ''' watcher's tick (so the watcher also closes the dialogs the action opens), and closes that
    ''' form once the action has ended. Other dialogs are closed.
    ''' </summary>
    Private Shared Function ActOn(Of T As Form)(pAction As Action(Of T)) As Func(Of Form, Boolean)
        ' The closure captures intStep, and each ActOn call gets its own copy: 0 means the action
        ' has not started, 1 that it is running, 2 that it has ended. The message list is shared
        ' by all handlers and is emptied here, so it holds only the boxes closed while this
        ' handler is in use.
        Dim intStep As Integer = 0
        mlstMessages.Clear()
        Return Function(f)
                   If Not TypeOf f Is T Then
                       ' Mono draws a message box's text; no label holds it.
                       Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                       ' The text is recorded only when the reflected field exists; otherwise the
                       ' box is still let go, but nothing is recorded for the asserts that read
                       ' mlstMessages.
                       If fld IsNot Nothing Then mlstMessages.Add(f.Text & ": " & CStr(fld.GetValue(f)))
                       Return False
                   End If
                   If intStep = 0 Then
                       intStep = 1
                       ' BeginInvoke posts the action to the form's message loop. The handler
                       ' therefore returns at once, and the action runs later on the UI thread.
                       ' Until it ends, intStep stays 1 and every later tick returns True.
                       f.BeginInvoke(Sub()
                                         Try
                                             pAction(CType(f, T))
                                         Finally
                                             ' Set in Finally, so an action that throws still
                                             ' reaches step 2 and lets its form go, and the run is
                                             ' not left hanging on an open dialog.
                                             intStep = 2
                                         End Try
                                     End Sub)
                   End If
                   ' True while the action is pending or running; False once it has ended.
                   Return intStep < 2
               End Function
    End Function


    ''' <summary>
    ''' Becomes True only when all three imports succeed. A failed load is tried again by the next
    ''' test that calls LoadSamples.
    ''' </summary>
    Private Shared mblnSamples As Boolean = False

    ''' <summary>
    ''' The host's sample customers (of salesman 12), items and scan codes, loaded once through the
    ''' program's imports.
    ''' </summary>
    Private Shared Sub LoadSamples()
        If mblnSamples Then Return
        Using host As New FtpHost()
            host.UseInSettings()
            ObjSettings.IntModeIndex = 0
            ObjSettings.StrSlsmnNo = "12"
            ' AndAlso stops at the first import that fails, so StrError, shown by the assert
            ' below, holds that import's message.
            mblnSamples = ObjSettings.ObjHostServer.ImportCustomerFile() AndAlso ObjSettings.ObjHostServer.ImportItemFile() AndAlso ObjSettings.ObjHostServer.ImportScanFile()
        End Using
        Assert.True(mblnSamples, ObjSettings.ObjHostServer.StrError)
    End Sub

    ''' <summary>The order's lines as "item:qty", in line order.</summary>
    Private Shared Function Lines(pintOrderID As Integer) As List(Of String)
        Dim lst As New List(Of String)
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Dim cmd = cnn.CreateCommand()
            ' Ordered by LineNum, so the array comparisons in the tests also check the order of
            ' the lines.
            cmd.CommandText = "select ItemNum, Qty from OrderLines where OrderID = @ID order by LineNum"
            cmd.Parameters.AddWithValue("@ID", pintOrderID)
            Using rdr = cmd.ExecuteReader()
                While rdr.Read()
                    ' Each row becomes, for example, "200101:5" for item 200101 with quantity 5.
                    lst.Add(rdr(0) & ":" & rdr(1))
                End While
            End Using
        End Using
        Return lst
    End Function

    ''' <summary>
    ''' Runs the same dump with scan types 0, 1, 2 and 7 on the first order editor, and with type 1
    ''' on the V2 editor chosen by BlnOrdEntryV2.
    ''' </summary>
    <Theory>
    <InlineData(0, False)>
    <InlineData(1, False)>
    <InlineData(2, False)>
    <InlineData(7, False)>
    <InlineData(1, True)>
    Public Sub ScannerDumpTurnsCodesIntoOrderLinesAndClearEmptiesTheSource(pintScanType As Integer, pblnV2 As Boolean)
        Dim frm = OpenMain()
        LoadSamples()
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ObjSettings.IntScanType = pintScanType
        ObjSettings.SaveCollectionDeviceSettings()
        ObjSettings.BlnOrdEntryV2 = pblnV2
        ObjSettings.BlnClearScanner = False
        ' GetTempFileName creates an empty file. Types 1 and 2 then write to the text or CSV path
        ' instead. For the others the codes go to this file, which modMotorola reads as text and
        ' modOpticon as CSV.
        ObjSettings.StrPathFileLoadCS3070 = Path.GetTempFileName()
        Dim strFile As String = ObjSettings.StrPathFileLoadCS3070
        If pintScanType = 1 Then strFile = ObjSettings.StrPathFileLoadText
        If pintScanType = 2 Then strFile = ObjSettings.StrPathFileLoadCSV
        ' The Q code before any item is skipped; 070123001017 is a scan code of item 200101.
        File.WriteAllText(strFile, "Q3" & vbCrLf & "070123001017" & vbCrLf & "Q5" & vbCrLf & "200102" & vbCrLf)
        Dim intOrderID As Integer = 0
        Dim objEdit As Func(Of Form, Boolean)
        If pblnV2 Then
            objEdit = ActOn(Of FrmZALVERIAOrderEdit)(Sub(f)
                                                        f.CboCustomer.SelectedIndex = f.CboCustomer.FindString("CORNER MARKET")
                                                        f.BtnScannerDump.PerformClick()
                                                        ' The order number is taken between dump and clear,
                                                        ' while the dumped order is still the selected one.
                                                        intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                                                        f.BtnScannerClear.PerformClick()
                                                    End Sub)
        Else
            objEdit = ActOn(Of frmDEPOrderEdit)(Sub(f)
                                                   f.cboCustomer.SelectedIndex = f.cboCustomer.FindString("CORNER MARKET")
                                                   f.btnScannerDump.PerformClick()
                                                   intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                                                   f.btnScannerClear.PerformClick()
                                               End Sub)
        End If
        ' A Clear Scanner box is answered Yes and never reaches objEdit, so its text is not added
        ' to mlstMessages. Every other form goes to the editor handler.
        Using w As New DialogWatcher(Function(f) (f.Text.Contains("Clear Scanner") AndAlso ClickYes(f)) OrElse objEdit(f))
            frm.btnNew.PerformClick()
            frm.Close()
        End Using
        Assert.Contains(mlstMessages, Function(s) s.Contains("Q3") AndAlso s.Contains("SKIPPED no item"))
        Assert.NotEqual(0, intOrderID)
        Assert.Equal({"200101:5", "200102:1"}, Lines(intOrderID))
        ' A source that was deleted and one that was emptied both count as cleared.
        Assert.True(Not File.Exists(strFile) OrElse File.ReadAllText(strFile) = "", "source not cleared")
    End Sub

    <Fact>
    Public Sub PassthroughSavesTheScansAsAnOrderWithItsLinesClearsTheFileAndSendsIt()
        Dim frm = OpenMain()
        LoadSamples()
        ' Passthrough runs with mode 1 and no salesman, for customer 100001. Device code A and RCV
        ' code 105 give the sent file's name below.
        ObjSettings.IntModeIndex = 1
        ObjSettings.StrSlsmnNo = ""
        ObjSettings.StrCustNo = "100001"
        ObjSettings.StrDeviceCode = "A"
        ObjSettings.StrRCVCode = "105"
        ObjSettings.IntScanType = 1
        ObjSettings.SaveCollectionDeviceSettings()
        File.WriteAllText(ObjSettings.StrPathFileLoadText, "070123001017" & vbCrLf & "Q5" & vbCrLf & "200102" & vbCrLf)
        Dim strCustomer As String = ""
        Dim strCounts As String = ""
        Dim blnSent As Boolean = False
        Using host As New FtpHost()
            host.UseInSettings()
            ' The send that Retrieve makes after its device check (TestDeviceCnnForSend).
            Using w As New DialogWatcher(ActOn(Of FrmDEPPassthrough)(Sub(f)
                                                                         strCustomer = f.lblCustomer.Text
                                                                         ' Sending is turned off in the form, so the send
                                                                         ' happens only through the SendData call below. Its
                                                                         ' Boolean result is read by reflection because the
                                                                         ' method is not public.
                                                                         f.chkSend.Checked = False
                                                                         f.chkClear.Checked = True
                                                                         f.btnRetrieve.PerformClick()
                                                                         strCounts = f.lblItemCnt.Text & "/" & f.lblPieceCnt.Text
                                                                         blnSent = CBool(GetType(FrmDEPPassthrough).GetMethod("SendData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing))
                                                                     End Sub))
                frm.PassthroughToolStripMenuItem.PerformClick()
                frm.Close()
            End Using
            Assert.Empty(mlstMessages)
            ' Two items, and 5 + 1 = 6 pieces.
            Assert.Equal("2/6", strCounts)
            Assert.Equal("100001", ObjSettings.ObjSelOrder.StrCustNum)
            Assert.Equal("Pass-through", ObjSettings.ObjSelOrder.StrMessage)
            Assert.Equal({"200101:5", "200102:1"}, Lines(ObjSettings.ObjSelOrder.IntOrderID))
            ' Because chkClear was checked, the scan file must be gone, not just emptied.
            Assert.False(File.Exists(ObjSettings.StrPathFileLoadText))
            Assert.StartsWith("100001-CORNER MARKET", strCustomer)
            Assert.True(blnSent, ObjSettings.ObjSelOrder.StrError)
            ' The name is "C", the customer, the device code, ".", then the RCV code:
            ' C100001A.105.
            Dim strRCV As String = File.ReadAllText(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "IN", "C100001A.105"))
            Assert.Contains("00100001", strRCV)
            Assert.Contains("I200101", strRCV)
            Assert.Contains("I200102", strRCV)
        End Using
    End Sub

    <Fact>
    Public Sub StoredScansWithQuantityOrUnitCodesBeforeAnyItemArePosted()
        ' Codes not in the item file are added as lines only while this is True. It is turned off
        ' again before the asserts, so a failing assert cannot leave it on for other tests.
        ObjSettings.BlnAddItemsNotInFile = True
        ObjSettings.ObjSelOrder = New ClsSQLOrder With {.StrCustNum = "100001"}
        Assert.True(ObjSettings.ObjSelOrder.SaveOrder())
        Dim objScan As New ClsSQLScanner
        Assert.True(objScan.AddScanWithItem(1, "Q12345678", "CODE 39", "Q12345678"))
        Assert.True(objScan.AddScanWithItem(2, "ABCDEFGHIJ", "CODE 39", "ABCDEFGHIJ"))
        Assert.True(objScan.AddScanWithItem(3, "U2ABCDEFG", "CODE 39", "U2ABCDEFG"))
        Assert.True(objScan.AddScanWithItem(4, "KLMNOPQRST", "CODE 39", "KLMNOPQRST"))
        Dim blnPosted As Boolean = objScan.AddToOrder(ObjSettings.ObjSelOrder.IntOrderID, 0)
        ObjSettings.BlnAddItemsNotInFile = False
        Assert.True(blnPosted, objScan.StrError)
        ' Only the two plain codes become lines, each with quantity 1. The Q and U codes become no
        ' lines and change no quantity.
        Assert.Equal({"ABCDEFGHIJ:1", "KLMNOPQRST:1"}, Lines(ObjSettings.ObjSelOrder.IntOrderID))
    End Sub

    <Fact>
    Public Sub StoredScansFindTheirItemsAndLoadWithThem()
        LoadSamples()
        ObjSettings.ObjSelOrder = New ClsSQLOrder With {.StrCustNum = "100001"}
        Assert.True(ObjSettings.ObjSelOrder.SaveOrder())
        Dim objScan As New ClsSQLScanner
        Assert.True(objScan.AddScan(1, "200101", "UPC-A"))
        Assert.True(objScan.AddScan(2, "", "UPC-A"))
        Assert.True(objScan.FindItems(ObjSettings.ObjSelOrder.IntOrderID), objScan.StrError)
        ' The blank scan finds no item; it does not take the item found before it.
        Assert.Contains("Invalid UPC", objScan.StrInvalidItems)
        Assert.True(objScan.AddToOrder(ObjSettings.ObjSelOrder.IntOrderID, 0), objScan.StrError)
        ' The filter is joined into SQL text; IntOrderID is an Integer. Exactly one of the two
        ' scans loads with the order.
        Assert.True(objScan.LoadScanner("S.OrderID = " & ObjSettings.ObjSelOrder.IntOrderID), objScan.StrError)
        Assert.Equal(1, objScan.IntCount)
    End Sub

    ''' <summary>
    ''' The main grid's orders, newest first, as "OrderID CustNum SR LineCnt/QtyCnt", then the order's
    ''' route and message and its lines from the database.
    ''' </summary>
    Private Shared Function GridOrders(frm As frmDEPmain) As List(Of String)
        Dim lst As New List(Of String)
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            For Each r As DataGridViewRow In frm.dgOrders.Rows
                Dim cmd = cnn.CreateCommand()
                ' SQLite's || joins route and message, as in "1 FIRST ORDER".
                cmd.CommandText = "select Route || ' ' || Message from ORDERS where OrderID = @ID"
                cmd.Parameters.AddWithValue("@ID", r.Cells("OrderID").Value)
                ' A row reads, for example, "501 100001 12 2/17 1 FIRST ORDER
                ' 200101:5,1234567890123456:12": 2 lines and 5 + 12 = 17 pieces.
                lst.Add(String.Join(" ", r.Cells("OrderID").Value, r.Cells("CustNum").Value, r.Cells("SR").Value, r.Cells("LineCnt").Value & "/" & r.Cells("QtyCnt").Value,
                                    cmd.ExecuteScalar(), String.Join(",", Lines(r.Cells("OrderID").Value))))
            Next
        End Using
        Return lst
    End Function

    <Fact>
    Public Sub TelxonDumpsGiveOrderFilesAndOrdersInTheMainGrid()
        ' In the first dump the second order's segment has text before its "#" and another salesman,
        ' and its first item is 16 long; the second dump is the README's.
        Dim astrDumps() As String = {"V1^#S12C100001R1MFIRST ORDER&I200101Q5&I1234567890123456Q12&!^ORD2#S14C100002R2MSECOND&I200103Q1&!",
                                     "#S12C100003R1MRUSH&I200201Q4&I200302Q2&!^#S12C100004R2MSECOND&I200103Q6&!"}
        Dim strDump As String = Path.GetTempFileName()
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ObjSettings.IntScanType = gScanType.Telxon
        ObjSettings.StrColDevPort = "1"
        ObjSettings.StrPathFileLoadCS3070 = strDump
        ' Order numbers continue from 500, so the two orders of the first dump are written as
        ' 000501 and 000502 in the file names below.
        ObjSettings.IntLastOrderNumber = 500
        Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
        ' Order files left by earlier runs are removed, so the files read below are this run's.
        For Each strOld As String In Directory.GetFiles(ObjSettings.StrLocalExportPath, "H*.ORD")
            File.Delete(strOld)
        Next
        Dim blnImportOnPage As Boolean = False
        Dim lstGrids As New List(Of List(Of String))
        For Each strData As String In astrDumps
            File.WriteAllText(strDump, strData)
            Using w As New DialogWatcher(ActOn(Of FrmDEPTelxonImport)(Sub(f)
                                                                          ' Bounds are relative to the button's parent. The
                                                                          ' check holds only when the button lies within the
                                                                          ' page's client area.
                                                                          blnImportOnPage = f.TabPage2.ClientRectangle.Contains(f.OK_Button.Bounds)
                                                                          f.TabControl1.SelectedTab = f.TabPage2
                                                                          f.OK_Button.PerformClick()
                                                                      End Sub))
                Dim frm = OpenMain()
                Assert.True(frm.btnTelxon.Visible)
                ' The grid before the first import is the baseline. One grid is added after each
                ' import, so index 1 follows dump one and index 2 follows dump two.
                If lstGrids.Count = 0 Then lstGrids.Add(GridOrders(frm))
                frm.btnTelxon.PerformClick()
                lstGrids.Add(GridOrders(frm))
                frm.Close()
                Assert.Empty(w.Seen)
            End Using
            ' ClsTelxon empties the dump file when its port is closed after a successful open.
            Assert.Equal("", File.ReadAllText(strDump))
        Next
        Assert.True(blnImportOnPage, "Import button outside its tab page")
        Dim astr1() As String = File.ReadAllLines(ObjSettings.StrLocalExportPath & gstrPathSep & "H100001000501O99999999.ORD")
        Dim astr2() As String = File.ReadAllLines(ObjSettings.StrLocalExportPath & gstrPathSep & "H100002000502O99999999.ORD")
        Assert.Equal({"W" & ObjSettings.StrDefaultWarehouse, "H12    00100001  " & "FIRST ORDER".PadRight(23) & Space(6) & "1".PadRight(6) & Space(22) & "D",
                      "I200101       0005 0000000  ", "I12345678901230012 0000000  "}, astr1)
        Assert.Equal("I200103       0001 0000000  ", astr2(2))
        Assert.Equal(3, astr2.Length)
        ' Each import adds its orders (newest first) and leaves the orders already there as they were.
        Assert.Equal({"100002 14 1/1 2 SECOND 200103:1", "100001 12 2/17 1 FIRST ORDER 200101:5,1234567890123456:12"},
                     lstGrids(1).Except(lstGrids(0)).Select(Function(s) s.Substring(s.IndexOf(" ") + 1)))
        Assert.Equal({"100004 12 1/6 2 SECOND 200103:6", "100003 12 2/6 1 RUSH 200201:4,200302:2"},
                     lstGrids(2).Except(lstGrids(1)).Select(Function(s) s.Substring(s.IndexOf(" ") + 1)))
        ' Nothing present after the first import disappears after the second.
        Assert.Empty(lstGrids(1).Except(lstGrids(2)))
        ' An export folder that cannot be made (its parent is a file): the user is told.
        Dim strExport As String = ObjSettings.StrLocalExportPath
        File.WriteAllText(strDump, "#S12C100001R1MLOST&I200101Q1&!")
        Try
            Using w As New DialogWatcher(ActOn(Of FrmDEPTelxonImport)(Sub(f)
                                                                          f.TabControl1.SelectedTab = f.TabPage2
                                                                          f.OK_Button.PerformClick()
                                                                      End Sub))
                Dim frm = OpenMain()
                ' Set after the main window has opened, so only the import meets a path whose
                ' parent is the dump file.
                ObjSettings.StrLocalExportPath = strDump & gstrPathSep & "export"
                frm.btnTelxon.PerformClick()
                frm.Close()
            End Using
        Finally
            ' Restored in Finally so later tests get the normal export folder even if the import
            ' throws.
            ObjSettings.StrLocalExportPath = strExport
        End Try
        Assert.Contains(mlstMessages, Function(s) s.Contains(strDump))
    End Sub

    <Fact>
    Public Sub PassthroughPrintMakesTheQuantitySheet()
        ' An older PDF is removed first, so the asserts read only the one this print makes.
        If File.Exists(ObjSettings.StrPDFFilename) Then File.Delete(ObjSettings.StrPDFFilename)
        Using w As New DialogWatcher(ActOn(Of FrmDEPPassthrough)(Sub(f)
                                                                     f.chkPrefixQ.Checked = True
                                                                     f.btnPrint.PerformClick()
                                                                 End Sub))
            Dim frm = OpenMain()
            frm.PassthroughToolStripMenuItem.PerformClick()
            frm.Close()
        End Using
        Dim objPdf = PdfSharp.Pdf.IO.PdfReader.Open(ObjSettings.StrPDFFilename, PdfSharp.Pdf.IO.PdfDocumentOpenMode.ReadOnly)
        Dim strContent As String = ""
        For Each objPage As PdfSharp.Pdf.PdfPage In objPdf.Pages
            For Each objItem In objPage.Contents.Elements
                ' Each content element is taken as a reference to a stream dictionary, and the
                ' stream is decoded and read as ASCII. Text drawn on a page appears there as PDF
                ' literal strings such as "(Q1)".
                strContent &= Text.Encoding.ASCII.GetString(CType(CType(objItem, PdfSharp.Pdf.Advanced.PdfReference).Value, PdfSharp.Pdf.PdfDictionary).Stream.UnfilteredValue)
            Next
        Next
        Assert.Contains("(Q1)", strContent)
        Assert.Contains("(Q60)", strContent)
    End Sub
End Class
