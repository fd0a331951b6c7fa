Imports System.Data.SQLite

''' <summary>
''' Collection devices: the editors' scanner dump and clear, Passthrough, Load From Telxon, and the
''' quantity scan sheet, driven from the main window.
''' </summary>
Public Class DeviceTests

    Private Shared Function OpenMain() As frmDEPmain
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' A DialogWatcher handler: runs the action once on the first shown form of type T, after the
    ''' watcher's tick (so the watcher also closes the dialogs the action opens), and closes that
    ''' form once the action has ended. Other dialogs are closed.
    ''' </summary>
    Private Shared Function ActOn(Of T As Form)(pAction As Action(Of T)) As Func(Of Form, Boolean)
        Dim intStep As Integer = 0
        Return Function(f)
                   If Not TypeOf f Is T Then Return False
                   If intStep = 0 Then
                       intStep = 1
                       f.BeginInvoke(Sub()
                                         Try
                                             pAction(CType(f, T))
                                         Finally
                                             intStep = 2
                                         End Try
                                     End Sub)
                   End If
                   Return intStep < 2
               End Function
    End Function

    <Fact>
    Public Sub TelxonDumpOfTwoOrdersGivesTwoOrderFiles()
        ' The second order's segment has text before its "#", and its first item is 16 long.
        Dim strDump As String = Path.GetTempFileName()
        File.WriteAllText(strDump, "V1^#S12C100001R1MFIRST ORDER&I200101Q5&I1234567890123456Q12&!^ORD2#S12C100002R2MSECOND&I200103Q1&!")
        ObjSettings.IntScanType = gScanType.Telxon
        ObjSettings.StrColDevPort = "1"
        ObjSettings.StrPathFileLoadCS3070 = strDump
        ObjSettings.IntLastOrderNumber = 500
        Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
        For Each strOld As String In Directory.GetFiles(ObjSettings.StrLocalExportPath, "H*.ORD")
            File.Delete(strOld)
        Next
        Dim blnImportOnPage As Boolean = False
        Using w As New DialogWatcher(ActOn(Of FrmDEPTelxonImport)(Sub(f)
                                                                      blnImportOnPage = f.TabPage2.ClientRectangle.Contains(f.OK_Button.Bounds)
                                                                      f.TabControl1.SelectedTab = f.TabPage2
                                                                      f.OK_Button.PerformClick()
                                                                  End Sub))
            Dim frm = OpenMain()
            Assert.True(frm.btnTelxon.Visible)
            frm.btnTelxon.PerformClick()
            frm.Close()
            Assert.Empty(w.Seen)
        End Using
        Assert.True(blnImportOnPage, "Import button outside its tab page")
        Dim astr1() As String = File.ReadAllLines(ObjSettings.StrLocalExportPath & gstrPathSep & "H100001000501O99999999.ORD")
        Dim astr2() As String = File.ReadAllLines(ObjSettings.StrLocalExportPath & gstrPathSep & "H100002000502O99999999.ORD")
        Assert.Equal({"W" & ObjSettings.StrDefaultWarehouse, "H12    00100001  " & "FIRST ORDER".PadRight(23) & Space(6) & "1".PadRight(6) & Space(22) & "D",
                      "I200101       0005 0000000  ", "I12345678901230012 0000000  "}, astr1)
        Assert.Equal("I200103       0001 0000000  ", astr2(2))
        Assert.Equal(3, astr2.Length)
        Assert.Equal("", File.ReadAllText(strDump))
    End Sub

    <Fact>
    Public Sub PassthroughPrintMakesTheQuantitySheet()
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
                strContent &= Text.Encoding.ASCII.GetString(CType(CType(objItem, PdfSharp.Pdf.Advanced.PdfReference).Value, PdfSharp.Pdf.PdfDictionary).Stream.UnfilteredValue)
            Next
        Next
        Assert.Contains("(Q1)", strContent)
        Assert.Contains("(Q60)", strContent)
    End Sub
End Class
