' Exercises the order editor's side screens from start to finish. Each test loads the host sample
' into the database through ObjSettings.ObjHostServer, opens frmDEPOrderEdit on a new order with
' RunEditor, and presses the editor button that opens a side form. It then acts on that form
' inside the dialog callback. Once the side form and the editor have closed, DbQty reads the
' order's lines back from SQLite and compares them with what the editor's grid showed. Clicks and
' keyed cells are raised through the grid's protected handlers and edit mode instead of a mouse.
' SentOrder first puts a finished order into history for the screens that read past orders.
Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' The order editor's side screens (hot list, device history, product search, customer history,
''' voids, catalog, receipt) on a new order of customer 100001 (salesman 12), with the host sample
''' loaded from the FTP stand-in as the main window's Update buttons load it.
''' </summary>
Public Class SideScreenTests

    ''' <summary>
    ''' Every editor run picks this customer, and SentOrder's history orders are filed under it.
    ''' </summary>
    Private Const Cust As String = "100001"

    ''' <summary>Points the settings at the stand-in and loads the files the screens read.</summary>
    Private Shared Sub LoadHostSample()
        ' The imports run while the host is open; the screens later read the rows these imports
        ' wrote.
        Using host As New FtpHost()
            host.UseInSettings()
            ObjSettings.StrHostCALRODORFolder = "/QDLS/CALRODORExp"
            ObjSettings.IntModeIndex = 0
            ObjSettings.StrSlsmnNo = "12"
            ObjSettings.StrAltSRNos = "14"
            ObjSettings.StrCatsToExclude = ""
            ' These flags turn on every side screen the tests press, such as voids and the
            ' catalog, and select plain host files, neither JSON nor zipped.
            ObjSettings.BlnShowPricing = True
            ObjSettings.BlnCALRODOROffice = True
            ObjSettings.BlnCALRODORClasses = True
            ObjSettings.BlnJSONFiles = False
            ObjSettings.BlnZipDOFiles = False
            ObjSettings.BlnVoidsReport = True
            ObjSettings.BlnProductCatalog = True
            ObjSettings.BlnOrdEntryV2 = False
            With ObjSettings.ObjHostServer
                .ImportCustomerFile()
                .ImportClassFile()
                .ImportItemFile()
                .ImportPriceFile()
                .ImportDOHotListFiles()
                .ImportDOCustHistoryFiles()
                .ImportDOVoidFiles()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Opens the editor on a new order as Create New does, picks the customer, runs pAct on the
    ''' editor (its dialogs go to pDialog, which returns False to close them), then exits it.
    ''' </summary>
    Private Shared Function RunEditor(pAct As Action(Of frmDEPOrderEdit), pDialog As Func(Of Form, Boolean)) As DialogWatcher
        ' The previous order is released and a new ClsSQLOrder is started, so each run edits a new
        ' order with its own IntOrderID.
        ObjSettings.ObjSelOrder.Cleanup()
        ObjSettings.ObjSelOrder = New ClsSQLOrder
        Dim frm As New frmDEPOrderEdit
        Dim blnStarted As Boolean = False
        Dim w As DialogWatcher = Nothing
        w = New DialogWatcher(
            Function(f)
                ' The watcher also sees the editor itself. The first time, the test's actions are
                ' queued with BeginInvoke so they run once the editor is up, and they end with
                ' Exit. Returning True keeps the editor open, and blnStarted stops the actions
                ' from being queued twice.
                If f Is frm Then
                    If Not blnStarted Then
                        blnStarted = True
                        frm.BeginInvoke(Sub()
                                            frm.LoadCustomerDetails(Cust)
                                            pAct(frm)
                                            frm.btnExit.PerformClick()
                                        End Sub)
                    End If
                    Return True
                End If
                ' Any other form goes to pDialog. With no pDialog, or when pDialog throws, the
                ' form is closed, and the exception text is added to Seen so a later check can
                ' show it.
                Try
                    Return If(pDialog Is Nothing, False, pDialog(f))
                Catch ex As Exception
                    w.Seen.Add("Exception: " & ex.ToString)
                    Return False
                End Try
            End Function)
        ' The editor is shown inside the Using, so the watcher handles every dialog of the
        ' session. The watcher is returned afterwards so callers can read Seen.
        Using w
            frm.Dialog_Load_New()
        End Using
        Return w
    End Function

    ''' <summary>Brings the button's tab to the front and clicks it, as a user does.</summary>
    Private Shared Sub Press(btn As Button)
        ' Parents are climbed until a TabPage is found; a button on no tab is clicked as it is.
        Dim c As Control = btn.Parent
        While c IsNot Nothing AndAlso Not TypeOf c Is TabPage
            c = c.Parent
        End While
        ' PerformClick does nothing on a button that cannot be selected, and a button on a hidden
        ' tab page is not visible, so its tab is brought to the front first.
        If c IsNot Nothing Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
        Application.DoEvents()
        btn.PerformClick()
    End Sub

    ''' <summary>Raises a grid's click as a user's click on a cell does.</summary>
    Private Shared Sub ClickCell(dg As DataGridView, pstrCol As String, pintRow As Integer)
        ' OnCellClick is protected, so it is reached through reflection. It raises CellClick for
        ' that column and row as a real click would.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dg, {New DataGridViewCellEventArgs(dg.Columns(pstrCol).Index, pintRow)})
    End Sub

    ''' <summary>Raises a grid's double-click as a user's double-click on a cell does.</summary>
    Private Shared Sub DoubleClickCell(dg As DataGridView, pstrCol As String, pintRow As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dg, {New DataGridViewCellEventArgs(dg.Columns(pstrCol).Index, pintRow)})
    End Sub

    ''' <summary>Types a value into a grid cell and leaves it, as a user keys a quantity.</summary>
    Private Shared Sub KeyCell(dg As DataGridView, pstrCol As String, pintRow As Integer, pstrValue As String)
        ' The cell is made current, edit mode is entered, the editing control's text is written,
        ' and EndEdit commits it. The value thus goes through the grid's normal end-edit path, as
        ' a keyed quantity does.
        dg.CurrentCell = dg.Item(pstrCol, pintRow)
        dg.BeginEdit(True)
        dg.EditingControl.Text = pstrValue
        dg.EndEdit()
    End Sub

    Private Shared Function RowOf(dg As DataGridView, pstrCol As String, pstrValue As String) As Integer
        For Each r As DataGridViewRow In dg.Rows
            ' Returns the index of the first row whose cell text, trimmed, equals the value, or -1
            ' if there is none. Appending "" turns an empty or null cell into empty text.
            If (r.Cells(pstrCol).Value & "").ToString.Trim = pstrValue Then Return r.Index
        Next
        Return -1
    End Function

    ''' <summary>The quantity of the order's line for the item in the database ("" when none).</summary>
    Private Shared Function DbQty(pintOrderID As Integer, pstrItem As String) As String
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Dim cmd = cnn.CreateCommand()
            ' group_concat joins every matching line as Qty/Unit, so two lines for one item would
            ' read, for example, "4/1,2/0". With no lines the result is NULL, which the & "" below
            ' turns into "".
            cmd.CommandText = "select group_concat(Qty || '/' || Unit) from OrderLines where OrderID = @O and ItemNum = @I"
            cmd.Parameters.AddWithValue("@O", pintOrderID)
            cmd.Parameters.AddWithValue("@I", pstrItem)
            Return cmd.ExecuteScalar() & ""
        End Using
    End Function

    ''' <summary>The order's lines as the editor shows them: "item qty" for each.</summary>
    Private Shared Function EditorLines(frm As frmDEPOrderEdit) As String
        ' The entries are sorted so the result does not depend on the grid's row order. For
        ' example, one line of 200201 with quantity 4 gives "200201 4".
        Return String.Join(",", frm.dgLines.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Item").Value & " " & r.Cells("Qty").Value).OrderBy(Function(s) s))
    End Function


    ''' <summary>A sent order of the customer (in history) holding the lines given as "item:qty".</summary>
    Private Shared Sub SentOrder(ParamArray pstrLines() As String)
        ' The order is built through a normal editor run, then marked ready to send and moved to
        ' history. Each argument such as "200102:5" adds item 200102 with quantity 5 and unit "0".
        Dim intOrder As Integer
        RunEditor(Sub(frm)
                      intOrder = ObjSettings.ObjSelOrder.IntOrderID
                      For Each strLine In pstrLines
                          ObjSettings.ObjSelOrder.ObjLines.AddItem(strLine.Split(":"c)(0), CInt(strLine.Split(":"c)(1)), "0")
                      Next
                  End Sub, Nothing)
        Dim objOrders As New ClsSQLOrders
        objOrders.ReadyToSend(intOrder)
        objOrders.MoveToHistory(intOrder)
    End Sub


    ''' <summary>Clicks the message box's button with the text given.</summary>
    Private Shared Function Answer(f As Control, pstrButton As String) As Boolean
        ' Searches the controls depth-first for a button whose text matches once the access-key
        ' "&" is removed, so "&Yes" matches "Yes".
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = pstrButton Then
                CType(c, Button).PerformClick()
                Return True
            End If
            If c.HasChildren AndAlso Answer(c, pstrButton) Then Return True
        Next
        Return False
    End Function

    <Fact>
    Public Sub HotListClicksSetTheQuantityAndUnitOfTheLine()
        LoadHostSample()
        Dim intOrder As Integer
        Dim strShown As String = ""
        Dim w = RunEditor(
            Sub(frm)
                ' The order ID is captured during the run; afterwards the test only has this ID to
                ' query the database.
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                Press(frm.btnHotList)
                ' Read after the hot list has closed, to show that the editor refreshed its grid
                ' from the line the side screen changed.
                strShown = EditorLines(frm)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPHotList)
                If h Is Nothing Then Return False
                ' The first list by name, "2-Snack Deals", opens with its items.
                For intClick = 1 To 3
                    ClickCell(h.dgItems, "Qty", RowOf(h.dgItems, "ItemNum", "200201"))
                Next
                ' Three Qty clicks count the line up to 3, this Unit click switches its unit to 1,
                ' and the next Qty click brings it to 4, giving "4/1".
                ClickCell(h.dgItems, "Unit", RowOf(h.dgItems, "ItemNum", "200201"))
                ClickCell(h.dgItems, "Qty", RowOf(h.dgItems, "ItemNum", "200201"))
                Return False
            End Function)
        Assert.Equal("4/1", DbQty(intOrder, "200201"))
        Assert.Equal("200201 4", strShown)
    End Sub

    <Fact>
    Public Sub DeviceHistoryClicksSetTheQuantityAndUnitOfTheLine()
        LoadHostSample()
        ' Two sent orders give the device-history screen past quantities and a date column.
        SentOrder("200102:5", "200301:2")
        Dim intOrder As Integer
        Dim strShown As String = ""
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                Press(frm.btnHistory)
                strShown = EditorLines(frm)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPDeviceHistory)
                If h Is Nothing Then Return False
                ' Two Qty clicks make 2, the Unit click sets unit 1, and two more Qty clicks make
                ' 4, the value the next comment starts from.
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                ClickCell(h.dg, "Unit", RowOf(h.dg, "ItemNum", "200102"))
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                ' A double-click is a click and then the double-click: 4 goes to 5 and then 3.
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                DoubleClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                Return False
            End Function)
        Assert.Equal("3/1", DbQty(intOrder, "200102"))
        Assert.Equal("200102 3", strShown)
    End Sub

    <Fact>
    Public Sub DeviceHistoryCopiesADateOnlyIntoEmptyQuantities()
        LoadHostSample()
        SentOrder("200102:5", "200301:2")
        Dim intOrder As Integer
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                ' 200102 already holds 3 on the order, so the copy leaves it alone. Only 200301,
                ' which has no quantity yet, takes 2 from the date column.
                ObjSettings.ObjSelOrder.ObjLines.AddItem("200102", 3, "0")
                Press(frm.btnHistory)
            End Sub,
            Function(f)
                ' The watcher sees the history form on several passes. Its Tag goes from Nothing
                ' to "asked" to "done", so the header click is raised only once, and the form is
                ' kept open until Yes has been answered.
                If TypeOf f Is FrmDEPDeviceHistory Then
                    If f.Tag Is Nothing Then
                        ' A click on the date's header asks whether to copy that column into Qty (Mono's
                        ' grid raises no content click for a header, so its handler is called).
                        Dim h = CType(f, FrmDEPDeviceHistory)
                        h.Tag = "asked"
                        ' The last column is the date column, and row -1 is its header.
                        h.BeginInvoke(Sub() GetType(FrmDEPDeviceHistory).GetMethod("Dg_CellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(h, {h.dg, New DataGridViewCellEventArgs(h.dg.ColumnCount - 1, -1)}))
                    End If
                    Return f.Tag IsNot "done"
                End If
                ' Any other form here is the copy question. Yes is clicked and the history form is
                ' marked "done", so the next pass closes it.
                If Answer(f, "Yes") Then Application.OpenForms.OfType(Of FrmDEPDeviceHistory).First().Tag = "done"
                Return True
            End Function)
        Assert.Equal("3/0", DbQty(intOrder, "200102"))
        Assert.Equal("2/0", DbQty(intOrder, "200301"))
    End Sub

    <Fact>
    Public Sub DeviceHistoryKeepsTheOrderScreensSingleFilter()
        LoadHostSample()
        SentOrder("200102:5")
        ' With the filter 30 set, only 200301 and 200302 are listed; the sent order of 200102 does
        ' not add it.
        Assert.Equal("200301,200302", FilteredHistoryItems())
        ' Customer 100002 has no sent orders, so there are no date columns to fill.
        Assert.Equal("200301,200302", FilteredHistoryItems("100002"))
    End Sub

    ''' <summary>
    ''' The items device history lists for a new order with the category filter 30 set, for the
    ''' customer given (typed in and left, which enables History) or else the first one.
    ''' </summary>
    Private Shared Function FilteredHistoryItems(Optional pstrCustNo As String = Nothing) As String
        Dim strItems As String = ""
        Dim w = RunEditor(
            Sub(frm)
                If pstrCustNo IsNot Nothing Then
                    frm.LoadCustomerDetails(pstrCustNo)
                    ' Validated is raised on the customer box through the protected OnValidated,
                    ' as leaving the field does, and this enables History for the new customer.
                    GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.txtCustNo, {EventArgs.Empty})
                End If
                Press(frm.btnShowCat)
                ' The category list is shown first. FindString picks the first entry that starts
                ' with "30:".
                frm.cboCategories.SelectedIndex = frm.cboCategories.FindString("30:")
                Press(frm.btnHistory)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPDeviceHistory)
                If h Is Nothing Then Return False
                strItems = String.Join(",", h.dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ItemNum").Value.ToString).OrderBy(Function(x) x))
                Return False
            End Function)
        Return strItems
    End Function

    <Fact>
    Public Sub DeviceHistoryClickOnASortedGridSetsTheItemClicked()
        LoadHostSample()
        SentOrder("200101:1", "200102:5")
        Dim intOrder As Integer
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                Press(frm.btnHistory)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPDeviceHistory)
                If h Is Nothing Then Return False
                ' A descending sort puts rows in a different order from the underlying data. The
                ' click must therefore set the item shown in the clicked row: 200102 gets 1, and
                ' 200101 stays off the order.
                h.dg.Sort(h.dg.Columns("ItemNum"), System.ComponentModel.ListSortDirection.Descending)
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200102"))
                Return False
            End Function)
        Assert.Equal("1/0", DbQty(intOrder, "200102"))
        Assert.Equal("", DbQty(intOrder, "200101"))
    End Sub

    <Fact>
    Public Sub ProductSearchKeyedQuantityAddsTheLine()
        LoadHostSample()
        Dim intOrder As Integer
        Dim strShown As String = ""
        Dim intRows As Integer
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                Press(frm.btnShowCat)
                ' Category 10 leaves three items in the search grid, as asserted below.
                frm.cboCategories.SelectedIndex = frm.cboCategories.FindString("10:")
                Press(frm.btnProductSearch)
                strShown = EditorLines(frm)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPProductSearch)
                If h Is Nothing Then Return False
                intRows = h.dg.RowCount
                ' Keying 4 with no unit chosen stores the line as 4/0.
                KeyCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200103"), "4")
                Return False
            End Function)
        Assert.Equal(3, intRows)
        Assert.Equal("4/0", DbQty(intOrder, "200103"))
        Assert.Equal("200103 4", strShown)
    End Sub

    <Fact>
    Public Sub CustomerHistoryKeyedQuantityAddsTheLine()
        LoadHostSample()
        Dim intOrder As Integer
        Dim strShown As String = ""
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                ' Unchecked, Customer History opens FrmDEPCustHistory, whose item column is ItemNo
                ' rather than ItemNum. The line keyed there is stored with unit 2.
                frm.chkUseNewCustHist.Checked = False
                Press(frm.btnCustHistory)
                strShown = EditorLines(frm)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPCustHistory)
                If h Is Nothing Then Return False
                KeyCell(h.dg, "Qty", RowOf(h.dg, "ItemNo", "200201"), "3")
                Return False
            End Function)
        Assert.Equal("3/2", DbQty(intOrder, "200201"))
        Assert.Equal("200201 3", strShown)
    End Sub

    <Fact>
    Public Sub NewCustomerHistoryChangesALineInTheSellingUnit()
        LoadHostSample()
        Dim intOrder As Integer
        Dim strShown As String = ""
        Dim strCounted As String = ""
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                ' Item entry's default unit 0 is the item's selling unit (2 for 200101).
                ObjSettings.ObjSelOrder.ObjLines.AddItem("200101", 2, "0")
                frm.chkUseNewCustHist.Checked = True
                Press(frm.btnCustHistory)
                strShown = EditorLines(frm)
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPCustHistory2)
                If h Is Nothing Then Return False
                Dim r = RowOf(h.dg, "ItemNum", "200101")
                ' U2Qty shows the line's current quantity, 2, before it is overwritten with 5. The
                ' line then keeps its unit 0 and reads "5/0".
                strCounted = h.dg.Item("U2Qty", r).Value.ToString
                KeyCell(h.dg, "U2Qty", r, "5")
                Return False
            End Function)
        Assert.Equal("2", strCounted)
        Assert.Equal("5/0", DbQty(intOrder, "200101"))
        Assert.Equal("200101 5", strShown)
    End Sub

    <Fact>
    Public Sub VoidsReportClicksSetTheQuantityAndUnitOfTheLine()
        LoadHostSample()
        Dim intOrder As Integer
        Dim strShown As String = ""
        Dim strMessage As String = ""
        Dim w = RunEditor(
            Sub(frm)
                intOrder = ObjSettings.ObjSelOrder.IntOrderID
                Press(frm.btnVoids)
                strShown = EditorLines(frm)
                strMessage = frm.lblMessage.Text
            End Sub,
            Function(f)
                Dim h = TryCast(f, FrmDEPVoidsReport)
                If h Is Nothing Then Return False
                ' Two Qty clicks make 2, the Unit click sets unit 1, and one more Qty click makes
                ' 3, giving "3/1".
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200101"))
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200101"))
                ClickCell(h.dg, "Unit", RowOf(h.dg, "ItemNum", "200101"))
                ClickCell(h.dg, "Qty", RowOf(h.dg, "ItemNum", "200101"))
                Return False
            End Function)
        Assert.Equal("3/1", DbQty(intOrder, "200101"))
        Assert.Equal("200101 3", strShown)
        ' The editor's message after the voids screen must not report a voids file that failed to
        ' load.
        Assert.DoesNotContain("could not be loaded", strMessage)
    End Sub

    <Fact>
    Public Sub CatalogShowsTheItemsWithTheOrdersQuantities()
        LoadHostSample()
        Dim strQty As String = ""
        Dim objImage As Object = "none"
        Dim intRows As Integer
        Dim w = RunEditor(
            Sub(frm)
                ' The line of 7 for 200202 must appear as that item's quantity in the catalog
                ' grid.
                ObjSettings.ObjSelOrder.ObjLines.AddItem("200202", 7, "0")
                Press(frm.BtnCatalog)
            End Sub,
            Function(f)
                Dim h = TryCast(f, DiaZALVERIAProductCatalog)
                If h Is Nothing Then Return False
                intRows = h.dg.RowCount
                strQty = h.dg.Item("Qty", RowOf(h.dg, "ItemNum", "200202")).Value.ToString
                objImage = h.dg.Item("Image", 0).Value
                Return False
            End Function)
        Assert.Equal(8, intRows)
        Assert.Equal("7", strQty)
        ' The first row's Image cell must hold a bitmap whose top-left pixel has alpha 0.
        Assert.Equal(0, CType(objImage, Drawing.Bitmap).GetPixel(0, 0).A)
    End Sub

    <Fact>
    Public Sub PrintMakesALetterReceiptOfTheLines()
        LoadHostSample()
        Dim w = RunEditor(
            Sub(frm)
                ObjSettings.ObjSelOrder.ObjLines.AddItem("200101", 3, "0")
                ' Unit "0" on 200101 is printed as CS and unit "2" on 200302 as BX, as the
                ' patterns below check.
                ObjSettings.ObjSelOrder.ObjLines.AddItem("200302", 12, "2")
                ' RefreshGridNew redraws the editor's grid from the lines that were added straight
                ' to ObjLines, before Print reads them.
                frm.RefreshGridNew()
                frm.cboPrintFormat.SelectedIndex = 0
                Press(frm.btnPrint)
            End Sub, Nothing)
        ' The PDF at StrPDFOrder is turned into text by pdftotext. The -layout option keeps each
        ' receipt line on one line, so quantity, unit, item number and name match in order, and
        ' "-" sends the text to standard output.
        Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & ObjSettings.StrPDFOrder & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim strText = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Assert.Matches("\b3\s+CS\s+200101\s+FIZZCO COLA", strText)
        Assert.Matches("\b12\s+BX\s+200302\s+SWEETCO PEANUT", strText)
        Assert.Contains("CORNER MARKET", strText)
    End Sub

End Class
