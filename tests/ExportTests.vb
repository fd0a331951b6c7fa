Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' The main window's orders grid and the order export (Send All Checked, Create File Only, send one
''' order). Orders are saved the way the editor saves them; the export runs behind the activation
''' check, at the ClsSQLOrders / ClsSQLOrder calls the buttons make.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' Every file check below reads this name, locally or in the host IN folder, so it must change
    ''' together with the salesman, device and RCV code set in UseExportSettings.
    ''' </summary>
    Private Const RCV As String = "S12A.105"

#Region "Helpers"
    ''' <summary>
    ''' Shared across the class: it turns True only when all three imports succeed, so a failed
    ''' import is tried again by the next test that calls UseExportSettings.
    ''' </summary>
    Private Shared mblnSamples As Boolean = False

    ''' <summary>
    ''' Salesman 12 on device A, sequence 105: the RCV file is S12A.105. The host's sample customers,
    ''' items and prices are loaded once through the program's imports; current orders are cleared.
    ''' </summary>
    Private Shared Sub UseExportSettings()
        If Not mblnSamples Then
            ' This host lives only for the imports; upload tests open their own host and apply it
            ' after UseExportSettings returns.
            Using host As New FtpHost()
                host.UseInSettings()
                ObjSettings.IntModeIndex = 0
                ObjSettings.StrSlsmnNo = "12"
                ' AndAlso stops at the first import that returns False, which leaves the flag
                ' False for the next call.
                mblnSamples = ObjSettings.ObjHostServer.ImportCustomerFile() AndAlso ObjSettings.ObjHostServer.ImportItemFile() AndAlso ObjSettings.ObjHostServer.ImportPriceFile()
            End Using
        End If
        ' Set on every call so each test starts from the same settings whether or not the imports
        ' ran.
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ObjSettings.StrCustNo = ""
        ObjSettings.StrDeviceCode = "A"
        ObjSettings.StrRCVCode = "105"
        ObjSettings.StrHostUsername = FtpHost.User
        ObjSettings.StrHostCALRODORFolder = "/QDLS/CALRODORExp"
        ' Status 9 is what Delete leaves and 2 is what a sent order gets, so this retires every
        ' unchecked (0) and checked (1) order of earlier tests without deleting rows, and keeps
        ' templates (3).
        Exec("update orders set status = 9 where status < 2")
    End Sub

    ''' <summary>
    ''' Opens a new connection per call and returns the first column of the first row, or Nothing
    ''' when no row comes back, as for update and drop.
    ''' </summary>
    Private Shared Function Exec(pstrSQL As String) As Object
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Dim cmd = cnn.CreateCommand()
            cmd.CommandText = pstrSQL
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Reads the stored status rather than any object's state; CInt turns Nothing into 0, so an
    ''' unknown order id reads as status 0.
    ''' </summary>
    Private Shared Function Status(pintOrderID As Integer) As Integer
        Return CInt(Exec("select status from orders where orderid = " & pintOrderID))
    End Function

    ''' <summary>
    ''' Saves an order as the editor does (header, then lines "item:qty:unit[:override]").
    ''' </summary>
    Private Shared Function NewOrder(pstrCust As String, pintStatus As Integer, ParamArray pstrLines() As String) As Integer
        ' The header is saved first so AddItem has an IntOrderID to attach lines to; the order
        ' stays in ObjSelOrder for the single-order send tests.
        ObjSettings.ObjSelOrder = New ClsSQLOrder With {.StrCustNum = pstrCust, .IntStatus = pintStatus}
        Assert.True(ObjSettings.ObjSelOrder.SaveOrder(), ObjSettings.ObjSelOrder.StrError)
        For Each strLine As String In pstrLines
            ' Example: "200101:3:0:12.25" adds item 200101, quantity 3, unit 0, then prices it at
            ' 12.25; three-field lines make no UpdatePrice call and export with price 00000.
            Dim f() As String = strLine.Split(":"c)
            Assert.True(ObjSettings.ObjSelOrder.ObjLines.AddItem(f(0), CInt(f(1)), f(2)))
            If f.Length > 3 Then Assert.True(ObjSettings.ObjSelOrder.ObjLines.UpdatePrice(f(0), f(2), f(3)))
        Next
        Return ObjSettings.ObjSelOrder.IntOrderID
    End Function

    ''' <summary>The H record of an order of type 0 with no message, route or PO.</summary>
    Private Shared Function H(pstrCust As String) As String
        ' For customer 100001: 'H12    00100001  ', 23 blanks, today as MMddyy, 28 blanks and 'D',
        ' 75 characters before CRLF; in the pre-book test the 23 blanks hold ship prefix and
        ' message and the first 6 after the date hold PREBOK.
        Return "H" & "12    " & "00" & pstrCust.PadLeft(6, "0"c) & "  " & Space(23) & Today.ToString("MMddyy") & Space(6) & Space(22) & "D" & vbCrLf
    End Function

    ''' <summary>The I record of a line: item, qty 3, sign, unit, "00", price DDDCC, blank, reason.</summary>
    Private Shared Function I(pstrItem As String, pstrQty As String, pstrUnit As String, pstrPrice As String) As String
        ' Example: price "01225" is 12.25. PadRight never truncates, so an item over 13 characters
        ' would shift every later field; the long-item test passes only its first 13.
        Return "I" & pstrItem.PadRight(13) & pstrQty & "+" & pstrUnit & "00" & pstrPrice & " " & " " & vbCrLf
    End Function

    ''' <summary>A DialogWatcher that also keeps a message box's text (Mono draws it, no label holds it).</summary>
    Private Shared Function Watch() As DialogWatcher
        Dim w As New DialogWatcher()
        w.Handler = Function(f)
                        ' The text sits in a private field of the message box form; other forms,
                        ' such as the order editor, lack it and are neither recorded nor closed
                        ' here.
                        Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If fld Is Nothing Then Return False
                        ' Entries read "caption: text", so tests match captions with StartsWith
                        ' and message text with Contains.
                        w.Seen.Add(f.Text & ": " & CStr(fld.GetValue(f)))
                        f.Close()
                        Return True
                    End Function
        Return w
    End Function

    Private Shared Function OpenMain() As frmDEPmain
        Dim frm As New frmDEPmain()
        frm.Show()
        ' DoEvents processes what Show queued, so the form is laid out before a test reads rows or
        ' cell rectangles.
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Raises a control's own event method (OnMouseUp, OnKeyDown, OnEnter) as input does.</summary>
    Private Shared Sub Raise(c As Control, pstrMethod As String, e As EventArgs)
        ' The overload is found by the runtime type of e, so a MouseEventArgs reaches OnMouseUp
        ' and EventArgs.Empty reaches OnEnter; with no match GetMethod returns Nothing and the
        ' call throws.
        c.GetType().GetMethod(pstrMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
        Application.DoEvents()
    End Sub

    Private Shared Sub ClickCell(frm As frmDEPmain, pintCol As Integer, pintRow As Integer, pButton As MouseButtons)
        ' With cutOverflow False the full cell rectangle comes back; clicking 5 pixels inside it
        ' makes the grid's hit test land on that cell. A row not displayed gives an empty
        ' rectangle, so the click falls at (5, 5).
        Dim rect As Drawing.Rectangle = frm.dgOrders.GetCellDisplayRectangle(pintCol, pintRow, False)
        Raise(frm.dgOrders, "OnMouseUp", New MouseEventArgs(pButton, 1, rect.X + 5, rect.Y + 5, 0))
    End Sub

    ''' <summary>
    ''' Row indexes change whenever the grid reloads, so tests look the row up again after each
    ''' action; -1 means the order is not listed.
    ''' </summary>
    Private Shared Function RowOf(frm As frmDEPmain, pintOrderID As Integer) As Integer
        For Each r As DataGridViewRow In frm.dgOrders.Rows
            If CInt(r.Cells("OrderID").Value) = pintOrderID Then Return r.Index
        Next
        Return -1
    End Function
#End Region

#Region "Grid"
    <Fact>
    Public Sub SendColumnClickAndSpaceToggleHoldAndReadyAndRefuseAnEmptyOrder()
        UseExportSettings()
        Dim a = NewOrder("100001", 0, "200101:3:0")
        Dim b = NewOrder("100002", 0)
        Using w = Watch()
            Dim frm = OpenMain()
            ' Column 0 is the Send column: the click stores status 1 for a and shows True in its
            ' Send cell.
            ClickCell(frm, 0, RowOf(frm, a), MouseButtons.Left)
            Assert.Equal(1, Status(a))
            Assert.Equal(True, frm.dgOrders.Rows(RowOf(frm, a)).Cells("Send").Value)
            ' Space acts on the current row, so the current cell is put on a's row first; toggling
            ' again returns a to 0.
            frm.dgOrders.CurrentCell = frm.dgOrders.Rows(RowOf(frm, a)).Cells(3)
            Raise(frm.dgOrders, "OnKeyDown", New KeyEventArgs(Keys.Space))
            Assert.Equal(0, Status(a))
            ' Order b has no lines, so the click is refused with a message and b stays at 0.
            ClickCell(frm, 0, RowOf(frm, b), MouseButtons.Left)
            Assert.Equal(0, Status(b))
            Assert.Contains(w.Seen, Function(s) s.Contains("Add items to order before sending"))
            frm.Close()
        End Using
    End Sub

    ' Slip: Enter or Space marked an order with no lines ready, which a click refuses.
    <Fact>
    Public Sub KeyboardToggleRefusesAnEmptyOrderAsAClickDoes()
        UseExportSettings()
        Dim b = NewOrder("100002", 0)
        Using w = Watch()
            Dim frm = OpenMain()
            frm.dgOrders.CurrentCell = frm.dgOrders.Rows(RowOf(frm, b)).Cells(3)
            Raise(frm.dgOrders, "OnKeyDown", New KeyEventArgs(Keys.Space))
            Assert.Equal(0, Status(b))
            Assert.Contains(w.Seen, Function(s) s.Contains("Add items to order before sending"))
            frm.Close()
        End Using
    End Sub

    ' Slip: both radio handlers ran on one click (one unchecked, one checked).
    <Fact>
    Public Sub SelectAllAndClearAllEachDoOnlyTheirOwnJob()
        UseExportSettings()
        Dim a = NewOrder("100001", 0, "200101:3:0")
        Dim b = NewOrder("100002", 0)
        Using w = Watch()
            Dim frm = OpenMain()
            ' With nothing checked, Clear All must show no message box.
            frm.RdoClearAll.PerformClick()
            Application.DoEvents()
            Assert.Empty(w.Seen)
            ' Select All checks only a, the order with lines; b stays at 0 and exactly one message
            ' box appears.
            frm.RdoSelectAll.PerformClick()
            Application.DoEvents()
            Assert.Equal(1, Status(a))
            Assert.Equal(0, Status(b))
            Assert.Single(w.Seen)
            frm.RdoClearAll.PerformClick()
            Application.DoEvents()
            Assert.Equal(0, Status(a))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RightClickEditOpensTheOrderAndDeleteRemovesIt()
        UseExportSettings()
        Dim a = NewOrder("100001", 0, "200101:3:0")
        NewOrder("100002", 0, "200102:1:0")
        Using w = Watch()
            Dim frm = OpenMain()
            ClickCell(frm, 3, RowOf(frm, a), MouseButtons.Right)
            Assert.True(frm.mnuOrders.Visible)
            frm.EditToolStripMenuItem.PerformClick()
            Application.DoEvents()
            Assert.Contains(w.Seen, Function(s) s.StartsWith("CALRODOR Express - Order Edit"))
            Assert.Equal(a, ObjSettings.ObjSelOrder.IntOrderID)
            ClickCell(frm, 3, RowOf(frm, a), MouseButtons.Right)
            ' Delete stores status 9 and drops the row; earlier orders were retired, so only the
            ' other order's row is left.
            frm.DeleteToolStripMenuItem.PerformClick()
            frm.mnuOrders.Close()
            Assert.Equal(9, Status(a))
            Assert.Equal(-1, RowOf(frm, a))
            Assert.Equal(1, frm.dgOrders.Rows.Count)
            frm.Close()
        End Using
    End Sub

    ' Slip: an empty grid showed "There are no orders to edit." each time it got focus.
    <Fact>
    Public Sub EmptyGridGettingFocusShowsNoErrorBox()
        UseExportSettings()
        Using w = Watch()
            Dim frm = OpenMain()
            ' UseExportSettings retired every open order and none was made, so the grid is empty
            ' when it gets focus.
            Raise(frm.dgOrders, "OnEnter", EventArgs.Empty)
            Assert.Empty(w.Seen)
            frm.Close()
        End Using
    End Sub

    ' Slip: the log tab's Clear built neither order line index when the first one was missing.
    <Fact>
    Public Sub LogClearShowsCountersAndRebuildsMissingOrderLineIndexes()
        Using w = Watch()
            Dim frm = OpenMain()
            ' Only one of the two order-line indexes is dropped; the count below needs both to
            ' exist after Clear.
            Exec("drop index if exists IDX_ORDERLINES_OrderID_ItemNum_Unit")
            frm.TabControl1.SelectedTab = frm.TabPage2
            Application.DoEvents()
            frm.btnClear.PerformClick()
            Assert.StartsWith("Customer Instances:", frm.rtbNotes.Text)
            Assert.Contains("Order Instances:", frm.rtbNotes.Text)
            Assert.Equal(2L, CLng(Exec("select count(*) from sqlite_master where type = 'index' and name in ('IDX_ORDERLINES_OrderID_ItemNum_Unit','IDX_ORDERLINES_OrderID_LineNum')")))
            frm.Close()
        End Using
    End Sub
#End Region

#Region "Export"
    <Fact>
    Public Sub SendAllCheckedIsRefusedForActivationByTheStandInHost()
        Using host As New FtpHost(), w = Watch()
            UseExportSettings()
            ' UseExportSettings may have pointed the settings at its own import host, already
            ' disposed, so this test's host is applied after it.
            host.UseInSettings()
            Dim a = NewOrder("100001", 1, "200101:3:0")
            Dim b = NewOrder("100002", 1, "200102:1:0")
            Dim frm = OpenMain()
            frm.btnExport.PerformClick()
            Application.DoEvents()
            Assert.Contains(w.Seen, Function(s) s.StartsWith("Verify Internet Connection:") AndAlso s.Contains("There is a problem with this connection"))
            ' The refusal from the activation check leaves both orders checked, no RCV file on the
            ' host and the sequence at 105.
            Assert.Equal(1, Status(a))
            Assert.Equal(1, Status(b))
            Assert.False(File.Exists(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "IN", RCV)))
            Assert.Equal("105", ObjSettings.StrRCVCode)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CreateFileOnlyWritesTheCheckedOrdersInTheHostFormat()
        UseExportSettings()
        ' Status 0 is unchecked, so this order stays out of the file.
        NewOrder("100003", 0, "200103:1:0")
        NewOrder("100001", 1, "200101:3:0:12.25", "200102:12:1")
        NewOrder("100002", 1, "200103:2:0:11.5")
        Dim objOrders As New ClsSQLOrders
        objOrders.LoadCurrentOrders()
        Assert.True(objOrders.CreateFileForCurrentOrders(), objOrders.StrError)
        ' Expected: newer order first and, within an order, the last-added line first; override
        ' 11.5 becomes 01150, 12.25 becomes 01225, and no override gives 00000.
        Dim strExpected As String = H("100002") & I("200103", "002", "0", "01150") &
            H("100001") & I("200102", "012", "1", "00000") & I("200101", "003", "0", "01225")
        Assert.Equal(strExpected, File.ReadAllText(Path.Combine(ObjSettings.StrLocalSavePath, RCV)))
    End Sub

    <Fact>
    Public Sub SendUploadsOneRcvFileToTheHostInFolderAndMovesTheOrdersToHistory()
        Using host As New FtpHost(), w = Watch()
            UseExportSettings()
            host.UseInSettings()
            Dim a = NewOrder("100001", 1, "200101:3:0")
            Dim b = NewOrder("100002", 1, "200102:1:0")
            Dim objOrders As New ClsSQLOrders
            objOrders.LoadCurrentOrders()
            Assert.True(objOrders.SendCurrentOrders(), objOrders.StrError)
            ' The uploaded text has the same layout as the local file, newer order first.
            Assert.Equal(H("100002") & I("200102", "001", "0", "00000") & H("100001") & I("200101", "003", "0", "00000"),
                         File.ReadAllText(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "IN", RCV)))
            ' Status 2 marks both orders as sent, and their COGrid rows are removed.
            Assert.Equal(2, Status(a))
            Assert.Equal(2, Status(b))
            Assert.Equal(0L, CLng(Exec("select count(*) from COGrid where OrderID in (" & a & "," & b & ")")))
        End Using
    End Sub

    <Fact>
    Public Sub SendOneOrderFromTheEditorUploadsItAndMovesItToHistory()
        Using host As New FtpHost(), w = Watch()
            UseExportSettings()
            host.UseInSettings()
            Dim a = NewOrder("100001", 0, "200101:3:0")
            ' Lines are loaded into the order object before SendCurrentOrder, as in every
            ' single-order test here.
            ObjSettings.ObjSelOrder.ObjLines.LoadLines()
            ' The order is unchecked (status 0): a single send does not depend on the Send check.
            Assert.True(ObjSettings.ObjSelOrder.SendCurrentOrder(), ObjSettings.ObjSelOrder.StrError)
            Assert.Equal(H("100001") & I("200101", "003", "0", "00000"),
                         File.ReadAllText(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "IN", RCV)))
            Assert.Equal(2, Status(a))
            Assert.Empty(w.Seen)
        End Using
    End Sub

    ' Slip: an order with no lines left a lone H record in the file sent with the others.
    <Fact>
    Public Sub OrderWithoutLinesWritesNoRecordsAndIsReported()
        Using w = Watch()
            UseExportSettings()
            Dim b = NewOrder("100002", 1)
            NewOrder("100001", 1, "200101:3:0")
            Dim objOrders As New ClsSQLOrders
            objOrders.LoadCurrentOrders()
            ' False because of the empty order b, yet the file is still written with the other
            ' order's records.
            Assert.False(objOrders.CreateFileForCurrentOrders())
            Assert.Contains("***Error Order: " & b & " (No lines found on order)", objOrders.StrError)
            Assert.Equal(H("100001") & I("200101", "003", "0", "00000"), File.ReadAllText(Path.Combine(ObjSettings.StrLocalSavePath, RCV)))
        End Using
    End Sub

    ' Slip: sending one order reported success (True) when the order could not be written.
    <Fact>
    Public Sub SendOneOrderWithoutLinesFails()
        Using w = Watch()
            UseExportSettings()
            Dim a = NewOrder("100001", 0)
            ObjSettings.ObjSelOrder.ObjLines.LoadLines()
            ' The failed send names its cause in a message box and leaves the order at status 0.
            Assert.False(ObjSettings.ObjSelOrder.SendCurrentOrder())
            Assert.Contains(w.Seen, Function(s) s.Contains("No lines found on order"))
            Assert.Equal(0, Status(a))
        End Using
    End Sub

    ' Slip: a failed upload was reported with the orders object's own (empty) error text.
    <Fact>
    Public Sub FailedUploadReportsTheHostServersReasonAndKeepsTheOrders()
        Using host As New FtpHost(), w = Watch()
            UseExportSettings()
            ' The wrong password makes the host refuse the login, so the upload fails.
            host.UseInSettings("wrong")
            Dim a = NewOrder("100001", 1, "200101:3:0")
            Dim objOrders As New ClsSQLOrders
            objOrders.LoadCurrentOrders()
            Assert.False(objOrders.SendCurrentOrders())
            ' The text starts with the host server object's StrError after "Could not send file.
            ' "; the next check needs "Could not send file :" in it as well.
            Assert.StartsWith("Could not send file. " & ObjSettings.ObjHostServer.StrError, objOrders.StrError)
            Assert.Contains("Could not send file :", objOrders.StrError)
            Assert.Equal(1, Status(a))
        End Using
    End Sub

    ' Slip: sending a pre-book again after a failed upload wrote its ship prefix twice.
    <Fact>
    Public Sub PrebookSentAgainAfterAFailedUploadHasOneShipPrefix()
        Using host As New FtpHost(), w = Watch()
            UseExportSettings()
            host.UseInSettings("wrong")
            NewOrder("100001", 0, "200101:3:0")
            ' Type 3 is a pre-book; ship date and message are set on the already saved object, and
            ' the header checked below carries them.
            ObjSettings.ObjSelOrder.IntType = 3
            ObjSettings.ObjSelOrder.StrShipDate = "030799"
            ObjSettings.ObjSelOrder.StrMessage = "CALL FIRST"
            ObjSettings.ObjSelOrder.ObjLines.LoadLines()
            Assert.False(ObjSettings.ObjSelOrder.SendCurrentOrder())
            host.UseInSettings()
            Assert.True(ObjSettings.ObjSelOrder.SendCurrentOrder(), ObjSettings.ObjSelOrder.StrError)
            ' 'SHIP 030799' and 'CALL FIRST' fill the 23-character field that H leaves blank;
            ' PREBOK takes the blanks after the date.
            Assert.StartsWith("H12    00100001  " & "SHIP 030799CALL FIRST  " & Today.ToString("MMddyy") & "PREBOK",
                              File.ReadAllText(Path.Combine(host.Root, "QDLS", "CALRODOREXP", "IN", RCV)))
        End Using
    End Sub

    ' Slips: price cents lost a leading zero (2.05 written as 2.50); an item longer than 13
    ' characters lost its first character.
    <Fact>
    Public Sub DetailRecordKeepsPriceCentsAndTheStartOfALongItem()
        UseExportSettings()
        ' '12345-ABCDEFGHI' has 15 characters; 0.05 has a leading zero in its cents.
        NewOrder("100001", 1, "200101:1:0:0.05", "12345-ABCDEFGHI:2:0")
        Dim objOrders As New ClsSQLOrders
        objOrders.LoadCurrentOrders()
        Assert.True(objOrders.CreateFileForCurrentOrders(), objOrders.StrError)
        ' The long item keeps its first 13 characters, '12345-ABCDEFG', and 0.05 is written 00005.
        Assert.Equal(H("100001") & I("12345-ABCDEFG", "002", "0", "00000") & I("200101", "001", "0", "00005"),
                     File.ReadAllText(Path.Combine(ObjSettings.StrLocalSavePath, RCV)))
        ' ValidatePrice is private, so reflection calls it on a new ClsDEPOrder with price text, 5
        ' and an item number.
        Dim mi = GetType(ClsDEPOrder).GetMethod("ValidatePrice", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Five-digit text comes back unchanged; "2.05" becomes "00205", dollars then two cent
        ' digits, zero-padded.
        Assert.Equal("01205", mi.Invoke(New ClsDEPOrder, {"01205", 5, "200101"}))
        Assert.Equal("00205", mi.Invoke(New ClsDEPOrder, {"2.05", 5, "200101"}))
    End Sub
#End Region
End Class
