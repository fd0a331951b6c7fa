Imports System.Data.SQLite
Imports DymoSDK.Implementations

''' <summary>
''' Orders > View History / View Templates and the order view; Maintenance > Labels and Dymo
''' Printer; the editor's Labels dialog. Items, customers and prices come from the host samples
''' (stubs/host) through the program's loaders; orders are made with the program's order classes.
''' </summary>
Public Class HistoryLabelsTests
    ''' <summary>
    ''' Default lines for NewOrder: three items, so each order has three lines and prints three
    ''' labels.
    ''' </summary>
    Private Shared ReadOnly mstrItems() As String = {"200101", "200102", "200201"}

    ''' <summary>
    ''' The main window (which sets up settings and the database) with the host sample's customers,
    ''' items and salesman prices loaded.
    ''' </summary>
    Private Shared Function OpenMain() As frmDEPmain
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        ' Salesman 12's customers, items and prices from the host sample, loaded from the import
        ' folder as the host update loads them.
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ' Set before the copies and loads so the loaders look for ITEMS and non-JSON files,
        ' matching the files copied below.
        ObjSettings.StrImportItemFile = "ITEMS"
        ObjSettings.BlnJSONFiles = False
        Dim lstrOut As String = Path.Combine(FtpHost.RepoRoot(), "stubs", "host", "QDLS", "CALRODOREXP", "OUT")
        For Each lstrFile As String In {"CUSTS.DAT", "ITEMS.DAT", "S12.PRC"}
            ' Overwrite is True, so each run replaces copies left by an earlier one.
            File.Copy(Path.Combine(lstrOut, lstrFile), ObjSettings.StrLocalImportPath & gstrPathSep & lstrFile, True)
        Next
        With ObjSettings.ObjHostServer
            ' The NoDL loaders read the import folder without downloading; AndAlso stops at the
            ' first failure, whose StrError becomes the assertion message.
            Assert.True(.ImportCustomerFileNoDL() AndAlso .ImportItemFileNoDL() AndAlso .ImportPriceFileNoDL(), .StrError)
        End With
        Return frm
    End Function

    ''' <summary>
    ''' A new order of customer 100001 with one line per item (mstrItems unless given), saved as the
    ''' editor saves it.
    ''' </summary>
    Private Shared Function NewOrder(pintType As Integer, Optional pintStatus As Integer = 0, Optional pstrItems() As String = Nothing) As Integer
        ObjSettings.ObjSelOrder = New ClsSQLOrder
        With ObjSettings.ObjSelOrder
            .StrCustNum = "100001"
            .IntType = pintType
            .IntStatus = pintStatus
            ' The message starts with the ship prefix and holds the same date as StrShipDate.
            .StrMessage = "SHIP 122524HOLD"
            .StrShipDate = "122524"
            .StrDefaultCR = "3"
            ' Copied orders are checked for this total and for the ship date and default reason
            ' set here.
            .DblTotal = 12.5
            Assert.True(.SaveOrder(), .StrError)
            For Each lstrItem As String In If(pstrItems, mstrItems)
                ' Each line is quantity 2 of unit 0; the order view total test relies on that 2.
                Assert.True(.ObjLines.AddItem(lstrItem, 2, "0"))
            Next
            Return .IntOrderID
        End With
    End Function

    Private Shared Function Scalar(pstrSQL As String) As Object
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Dim cmd = cnn.CreateCommand()
            cmd.CommandText = pstrSQL
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Lines(pintOrderID As Integer) As String
        ' The subquery orders lines by LineNum before joining them, giving text such as
        ' "200101/2/0,200102/2/0,200201/2/0", so two orders with the same lines compare equal.
        Return CStr(Scalar("select group_concat(ItemNum || '/' || Qty || '/' || Unit) from (select * from OrderLines where OrderID = " & pintOrderID & " order by LineNum)"))
    End Function

    <Fact>
    Public Sub HistoryListsASentOrderAndOpensItInTheOrderView()
        Dim frm = OpenMain()
        Dim lintOrderID = NewOrder(3, 1)
        Dim objOrders As New ClsSQLOrders
        ' Moving the order to history is what makes it appear in View History.
        Assert.True(objOrders.MoveToHistory(lintOrderID))
        Dim lstrListed As String = "", lstrViewed As String = ""
        Using w As New DialogWatcher(
            Function(f)
                If TypeOf f Is FrmDEPHistory Then
                    Dim h = CType(f, FrmDEPHistory)
                    ' Only the first time the history form is seen does the handler find the
                    ' order, record its customer and line count, and make it current for View.
                    If lstrListed = "" Then
                        lstrListed = "not listed"
                        For Each row As DataGridViewRow In h.dgOrders.Rows
                            If row.Cells("OrderID").Value.ToString = lintOrderID.ToString Then
                                lstrListed = row.Cells("Customer").Value.ToString & "/" & row.Cells("LineCnt").Value.ToString
                                h.dgOrders.CurrentCell = row.Cells("OrderID")
                            End If
                        Next
                        ' Clicked from the form's own message loop, where the watcher sees the view.
                        h.BeginInvoke(New Action(Sub() h.btnView.PerformClick()))
                    End If
                    Return lstrViewed = ""
                ElseIf TypeOf f Is FrmDEPOrderView Then
                    Dim v = CType(f, FrmDEPOrderView)
                    ' Remote order number, type text, route and line count, joined with "/" for
                    ' one comparison.
                    lstrViewed = v.txtRemoteOrderNo.Text & "/" & v.txtOrderType.Text & "/" & v.txtRoute.Text & "/" & v.dgLines.Rows.Count
                End If
                Return False
            End Function)
            frm.ViewHistoryToolStripMenuItem.PerformClick()
        End Using
        frm.Close()
        ' CORNER MARKET is customer 100001 in the host sample; 3 is its line count.
        Assert.Equal("CORNER MARKET/3", lstrListed)
        ' Type 3 is a pre-book: the view shows it so, with the ship date from the message.
        Assert.Equal(lintOrderID & "/Pre-book/122524/3", lstrViewed)
    End Sub

    ' Slip: the order view showed "Total Order: 0"; nothing set its total.
    <Fact>
    Public Sub OrderViewShowsTheTotalOfItsLines()
        Dim frm = OpenMain()
        Dim lintOrderID = NewOrder(0, 1)
        Assert.True(New ClsSQLOrders().MoveToHistory(lintOrderID))
        Dim lstrTotal As String = ""
        Using w As New DialogWatcher(
            Function(f)
                Dim h = TryCast(f, FrmDEPHistory)
                If h IsNot Nothing AndAlso lstrTotal = "" Then
                    lstrTotal = "not viewed"
                    ' First throws if the moved order is not listed, which fails the test with
                    ' that error.
                    h.dgOrders.CurrentCell = (From r As DataGridViewRow In h.dgOrders.Rows Where CStr(r.Cells("OrderID").Value) = CStr(lintOrderID)).First().Cells("OrderID")
                    h.BeginInvoke(New Action(Sub() h.btnView.PerformClick()))
                ElseIf TypeOf f Is FrmDEPOrderView Then
                    Dim v = CType(f, FrmDEPOrderView)
                    ' The Item Lines tab (index 1) is opened before reading, so the check sees the
                    ' columns as they stand once the tab is shown.
                    v.ssTabs.SelectedIndex = 1
                    lstrTotal = v.lblTotalOrder.Text & "/" & v.dgLines.Columns("OrderID").Visible
                End If
                Return h IsNot Nothing AndAlso lstrTotal = "not viewed"
            End Function)
            frm.ViewHistoryToolStripMenuItem.PerformClick()
        End Using
        frm.Close()
        ' 2 x (9.60 + 10.80 + 21.00); the Item Lines tab, once opened, keeps its internal columns hidden.
        Assert.Equal("82.80/False", lstrTotal)
    End Sub

    <Fact>
    Public Sub TemplateCopiedBackBecomesACurrentOrderWithTheSameLines()
        Dim frm = OpenMain()
        Dim lintOrderID = NewOrder(0)
        ' The template is stored as a new Orders row with Status 3; the next line takes the newest
        ' such row.
        Assert.True(ObjSettings.ObjSelOrder.SaveOrderAsTemplate())
        Dim lintTemplateID = CInt(Scalar("select max(OrderID) from Orders where Status = 3"))
        Using w As New DialogWatcher(
            Function(f)
                If TypeOf f Is FrmDEPTemplates Then
                    Dim t = CType(f, FrmDEPTemplates)
                    For Each row As DataGridViewRow In t.dgOrders.Rows
                        If row.Cells("OrderID").Value.ToString = lintTemplateID.ToString Then t.dgOrders.CurrentCell = row.Cells("OrderID")
                    Next
                    ' Copy works on the current row, which the loop set to the template.
                    t.btnCopy.PerformClick()
                End If
                Return False
            End Function)
            frm.ViewTemplatesToolStripMenuItem.PerformClick()
        End Using
        ' The copy is the newest order, so its id is above the template's.
        Dim lintCopyID = CInt(Scalar("select max(OrderID) from Orders"))
        Assert.True(lintCopyID > lintTemplateID)
        Assert.Equal(0L, CLng(Scalar("select Status from Orders where OrderID = " & lintCopyID)))
        Assert.Equal(Lines(lintOrderID), Lines(lintCopyID))
        ' The main grid's table holds the copy once, so the grid was refreshed after Copy.
        Dim dt = CType(frm.dgOrders.DataSource, DataTable)
        Assert.Single(dt.Select("OrderID = " & lintCopyID))
        frm.Close()
    End Sub

    <Fact>
    Public Sub CopiedOrderKeepsItsTotalShipToSourceReasonAndShipDate()
        Dim frm = OpenMain()
        ' The form is opened and closed only for the settings, database and sample data it leaves
        ' behind.
        frm.Close()
        Dim lintOrderID = NewOrder(3)
        Dim objOrders As New ClsSQLOrders
        Assert.True(objOrders.CopyOrder(lintOrderID))
        Dim lintCopyID = CInt(Scalar("select max(OrderID) from Orders"))
        Dim objCopy As New ClsSQLOrder
        Assert.True(objCopy.LoadOrder(lintCopyID), objCopy.StrError)
        Assert.Equal(12.5, objCopy.DblTotal)
        ' Source "D" and a ship-to of two blanks were never set by NewOrder; the copy must carry
        ' the original's values for them.
        Assert.Equal("122524/3/D/  ", objCopy.StrShipDate & "/" & objCopy.StrDefaultCR & "/" & objCopy.StrSource & "/" & objCopy.StrShipTo)
    End Sub

    ''' <summary>
    ''' Drives the labels dialog f: the 4x13 sheet, the given version, customer 100001 and
    ''' pintOrderID, then Print.
    ''' </summary>
    Private Shared Sub PrintFrom(f As diaDEPLabels, pintOrderID As Integer, pstrVersion As String)
        ' Combo items read "code:name", so sheet and version are picked by suffix; First throws
        ' when no entry matches.
        f.cboSheets.SelectedIndex = f.cboSheets.Items.IndexOf(f.cboSheets.Items.Cast(Of String).First(Function(s) s.EndsWith(":4x13 Sheet")))
        f.cboVersions.SelectedIndex = f.cboVersions.Items.IndexOf(f.cboVersions.Items.Cast(Of String).First(Function(s) s.EndsWith(":" & pstrVersion)))
        ' FindString matches the customer by the "100001:" prefix.
        f.cboCustomers.SelectedIndex = f.cboCustomers.FindString("100001:")
        ' Order numbers are listed as plain id text.
        f.cboOrders.SelectedIndex = f.cboOrders.Items.IndexOf(pintOrderID.ToString)
        f.btnPrint.PerformClick()
    End Sub

    <Fact>
    Public Sub LabelsPrintOneLabelPerOrderLineToThePDF()
        Dim frm = OpenMain()
        Dim lintOrderID = NewOrder(0)
        ' Without the classes file the items have no sub-class row: their labels print all the same.
        ObjSettings.ObjDatabase.ClearClasses()
        Dim lstrMessage As String = ""
        Using w As New DialogWatcher(
            Function(f)
                ' The guard keeps the handler from printing again if the dialog is seen a second
                ' time.
                If TypeOf f Is diaDEPLabels AndAlso lstrMessage = "" Then
                    PrintFrom(CType(f, diaDEPLabels), lintOrderID, "RSL Version 3")
                    lstrMessage = CType(f, diaDEPLabels).lblMessage.Text
                End If
                Return False
            End Function)
            frm.LabelsToolStripMenuItem.PerformClick()
        End Using
        frm.Close()
        ' Three lines, so three labels.
        Assert.StartsWith("3 labels printed to " & ObjSettings.StrPDFLabel, lstrMessage)
        ' An external PDF-to-text tool writes the label PDF's text, with layout kept, to standard
        ' output for the checks below.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & ObjSettings.StrPDFLabel & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim lstrText As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        For Each lstrItem As String In mstrItems
            ' Each item number appears exactly once as a whole word: one label per line, none
            ' repeated.
            Assert.Single(Text.RegularExpressions.Regex.Matches(lstrText, "\b" & lstrItem & "\b"))
        Next
    End Sub

    ''' <summary>
    ''' The labels of an order whose first line's price is whole (chips, 21.00 a case) keep the
    ''' cents of the next line's price (candy, 4.86 a box).
    ''' </summary>
    <Fact>
    Public Sub LabelPricesKeepTheirCentsAfterAWholeFirstPrice()
        Dim frm = OpenMain()
        frm.Close()
        Dim lintOrderID = NewOrder(0, 0, {"200201", "200301"})
        Dim objLabels As New ClsSELTAVOLabelVersions
        ' Reads the order's lines from the database into DtRetailData, one row per line.
        Assert.True(objLabels.ImportSOLinesFromDB("100001", lintOrderID.ToString), objLabels.StrError)
        ' Line order is kept: 21.00 for 200201 first, then 4.86 for 200301, not rounded to a whole
        ' price.
        Assert.Equal({21.0, 4.86}, objLabels.DtRetailData.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("U2Price"))))
    End Sub

    <Fact>
    Public Sub EditorLabelsOpenOnTheOrderBeingEdited()
        Dim frm = OpenMain()
        frm.Close()
        ' NewOrder leaves the order in ObjSettings.ObjSelOrder, the order the dialog opens on.
        Dim lintOrderID = NewOrder(0)
        Dim lstrShown As String = ""
        Using w As New DialogWatcher(
            Function(f)
                Dim d = TryCast(f, FrmDEPPrintLabels)
                If d IsNot Nothing Then lstrShown = d.cboCustomers.Text & "/" & d.cboOrders.Text & "/" & d.dgLines.SelectedRows.Count
                Return False
            End Function)
            Dim dlg As New FrmDEPPrintLabels
            dlg.Dialog_Load()
        End Using
        ' The customer combo shows "code:name", the order combo the id, and all 3 lines are
        ' selected.
        Assert.Equal("100001:CORNER MARKET/" & lintOrderID & "/3", lstrShown)
    End Sub

    <Fact>
    Public Sub PDFFontTakesTheSizeAndWeightSet()
        Assert.True(ObjSettings.SetFont("Arial", 7, True), ObjSettings.StrError)
        Assert.Equal(7.0, ObjSettings.ObjPDF.ObjFont.Size)
        Assert.True(ObjSettings.ObjPDF.ObjFont.Bold)
    End Sub

    <Fact>
    Public Sub DymoPrinterReceivesOneLabelPerOrderLine()
        Dim frm = OpenMain()
        Dim lintOrderID = NewOrder(0)
        ' LstLabels belongs to the shared printer instance and keeps labels from earlier tests, so
        ' only those added after this count are checked.
        Dim lintBefore As Integer = DymoPrinter.Instance.LstLabels.Count
        Dim lblnSeen As Boolean = False
        Using w As New DialogWatcher(
            Function(f)
                If TypeOf f Is DiaDymoLabels AndAlso Not lblnSeen Then
                    lblnSeen = True
                    ' DiaDymoLabels is driven through the diaDEPLabels members, as the labels
                    ' dialog is.
                    PrintFrom(CType(f, diaDEPLabels), lintOrderID, "RSL Version 3")
                End If
                Return False
            End Function)
            frm.DymoPrinterToolStripMenuItem.PerformClick()
        End Using
        frm.Close()
        Dim lstLabels = DymoPrinter.Instance.LstLabels.Skip(lintBefore).ToList()
        Assert.Equal(mstrItems.Length, lstLabels.Count)
        For i As Integer = 0 To mstrItems.Length - 1
            ' Each label's text is split into trimmed lines; label i must hold item i, so labels
            ' follow the order's lines.
            Assert.Contains(mstrItems(i), lstLabels(i).Split(CChar(vbLf)).Select(Function(s) s.Trim))
        Next
    End Sub
End Class
