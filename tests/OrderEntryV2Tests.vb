Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' Order entry V2: FrmZALVERIAOrderEdit as the main window opens it with the setting on, with the
''' host samples (stubs/host) loaded through the host import, as a salesman 12 user.
''' </summary>
Public Class OrderEntryV2Tests

#Region "Helpers"
    ''' <summary>
    ''' The main window of a salesman 12 user with Order Entry V2, POs, routes, price changes and
    ''' credits on.
    ''' </summary>
    Private Shared Function OpenMain() As frmDEPmain
        ' The window is created and shown before any setting changes, and DoEvents lets its load
        ' handling run first, so the values set below are the ones in force when a button later
        ' opens the editor.
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        ' Mode index and salesman number are set ahead of LoadHostFiles, whose price import is
        ' described as fetching this salesman's prices.
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        LoadHostFiles()
        ' The feature flags come after the import and are read only when an editor opens, so every
        ' test built on OpenMain enters orders with POs, routes, price changes and credits
        ' available, and with a single warehouse.
        ObjSettings.BlnOrdEntryV2 = True
        ObjSettings.BlnAllowPOs = True
        ObjSettings.BlnAllowRoutes = True
        ObjSettings.BlnAllowPriceChg = True
        ObjSettings.BlnAllowCR = True
        ObjSettings.BlnMultipleWarehouse = False
        Return frm
    End Function

    ''' <summary>
    ''' Customers, items, scancodes and the salesman's prices from the host, as its Update buttons
    ''' fetch them; the credit reasons as the host's settings file gives them.
    ''' </summary>
    Private Shared Sub LoadHostFiles()
        Using host As New FtpHost()
            host.UseInSettings()
            ' AndAlso stops at the first import that returns False, so the later files are left
            ' unimported and the assertion fails; the host is disposed once the imports return.
            Assert.True(ObjSettings.ObjHostServer.ImportCustomerFile() AndAlso ObjSettings.ObjHostServer.ImportItemFile() AndAlso
                        ObjSettings.ObjHostServer.ImportScanFile() AndAlso ObjSettings.ObjHostServer.ImportPriceFile())
        End Using
        ' Reasons are code-dash-description pairs split by commas; tests pick "E-Expired" by its
        ' text and the default reason by index 0, so the order of this list matters to them.
        ObjSettings.StrReasons = "D-Damaged,E-Expired"
    End Sub

    ''' <summary>
    ''' Runs pOpen, which shows a T modally, and pAct on that form; pDialog sees every other modal
    ''' form meanwhile and returns True when it dealt with it (the watcher closes the rest).
    ''' </summary>
    Private Shared Function Drive(Of T As Form)(pOpen As Action, pAct As Action(Of T), Optional pDialog As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' blnStarted and exFail are captured by the watcher callback and by the posted action, and
        ' are read back here after pOpen returns.
        Dim blnStarted As Boolean = False
        Dim exFail As Exception = Nothing
        ' The callback is called with each form the watcher sees; its Boolean result tells the
        ' watcher whether that form was handled.
        Using w As New DialogWatcher(Function(f As Form)
                                         If TypeOf f Is T Then
                                             ' Run from the form's own message loop, not from the watcher's
                                             ' tick, so that the watcher keeps ticking while the action's own
                                             ' dialogs are open.
                                             If Not blnStarted Then
                                                 ' The flag is set before posting, so a later
                                                 ' sighting of the same T form does not queue pAct
                                                 ' again.
                                                 blnStarted = True
                                                 f.BeginInvoke(New MethodInvoker(Sub()
                                                                                     Try
                                                                                         ' Any exception is caught here rather than left on
                                                                                         ' the form's message loop, so the form still gets
                                                                                         ' closed and pOpen can return.
                                                                                         pAct(CType(f, T))
                                                                                     Catch ex As Exception
                                                                                         exFail = ex
                                                                                     End Try
                                                                                     ' Closing the form ends its modal loop, which is
                                                                                     ' what lets pOpen return; the Visible check skips
                                                                                     ' forms the action already closed, such as an editor
                                                                                     ' left through its exit button.
                                                                                     If f.Visible Then f.Close()
                                                                                 End Sub))
                                             End If
                                             ' True for every sighting of T, so the form under
                                             ' test is never counted as an unhandled dialog.
                                             Return True
                                         End If
                                         ' With no pDialog, every other form counts as unhandled.
                                         Return pDialog IsNot Nothing AndAlso pDialog(f)
                                     End Function)
            ' Blocks until the modal T form closes, because pOpen shows it modally.
            pOpen()
            ' Rethrown on the test thread through ExceptionDispatchInfo, so the failure keeps the
            ' stack trace of the assertion or call that raised it inside pAct.
            If exFail IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exFail).Throw()
            ' Fails when no T form appeared; the message lists what the watcher saw instead, such
            ' as a message box that kept the form from opening.
            Assert.True(blnStarted, GetType(T).Name & " not opened: " & String.Join(" / ", w.Seen))
            ' Callers that expect no stray dialogs compare this list with an empty one.
            Return w.Seen
        End Using
    End Function

    ''' <summary>Clicks pButton of the main window and runs pAct on the order editor it opens.</summary>
    Private Shared Function Edit(pButton As Button, pAct As Action(Of FrmZALVERIAOrderEdit), Optional pDialog As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' PerformClick is bound as the opening action, so the click handler runs under pOpen and
        ' its modal editor is the form that Drive waits on.
        Return Drive(AddressOf pButton.PerformClick, pAct, pDialog)
    End Function

    Private Shared Sub Raise(c As Control, pstrMethod As String, e As EventArgs)
        ' Calls the control's protected On method so that its own handlers run as they would for
        ' real input. The lookup matches the exact runtime type of e, so e must be a KeyEventArgs
        ' for OnKeyDown, a MouseEventArgs for the mouse methods and a plain EventArgs otherwise.
        ' On any mismatch GetMethod returns Nothing and the call fails with a
        ' NullReferenceException.
        c.GetType().GetMethod(pstrMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>Types into the entry box and presses Enter.</summary>
    Private Shared Sub EnterData(ed As FrmZALVERIAOrderEdit, pstr As String)
        ed.TxtEnteredData.Text = pstr
        ' Only KeyDown is raised, with no KeyPress or KeyUp, so the editor must act on Enter in
        ' its KeyDown handling.
        Raise(ed.TxtEnteredData, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>Clicks the cell of pstrColumn in the line of pstrItem.</summary>
    Private Shared Sub ClickCell(dg As DataGridView, pstrItem As String, pstrColumn As String)
        Dim intRow As Integer = RowOf(dg, pstrItem)
        ' The display rectangle is empty when the cell is scrolled out of view, and the click then
        ' lands at the grid's top-left corner.
        Dim rc As Drawing.Rectangle = dg.GetCellDisplayRectangle(dg.Columns(pstrColumn).Index, intRow, False)
        ' Aims at the cell's centre with integer halving: a cell at X 100 with width 81 gives x =
        ' 100 + 40 = 140.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0)
        ' Both down and up are raised because the grid counts a down followed by an up on the same
        ' cell as a click, and that click is what opens the line dialogs in these tests.
        Raise(dg, "OnMouseDown", e)
        Raise(dg, "OnMouseUp", e)
    End Sub

    ''' <summary>Answers a message box.</summary>
    Private Shared Function ClickButton(f As Form, pstrText As String) As Boolean
        ' Only the form's direct children are searched, so a button inside a panel is not found;
        ' text must match exactly, including case.
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso c.Text = pstrText Then
                CType(c, Button).PerformClick()
                Return True
            End If
        Next
        ' False leaves a box without that button to the watcher.
        Return False
    End Function

    Private Shared Function RowOf(dg As DataGridView, pstrItem As String) As Integer
        For Each r As DataGridViewRow In dg.Rows
            ' CStr turns an empty cell into an empty string, so blank rows never match, and
            ' trimming lets padded cell text still match; when an item appears twice, the first
            ' row wins.
            If CStr(r.Cells("Item").Value).Trim = pstrItem Then Return r.Index
        Next
        ' A missing item fails the calling test, and the message names the item number.
        Throw New Exception("no line " & pstrItem)
    End Function

    Private Shared Function Cell(dg As DataGridView, pstrItem As String, pstrColumn As String) As String
        ' The raw cell value is compared as CStr renders it, such as "8.5" rather than "8.50".
        Return CStr(dg.Rows(RowOf(dg, pstrItem)).Cells(pstrColumn).Value)
    End Function

    Private Shared Function Query(pstrSQL As String) As DataTable
        Dim dt As New DataTable
        ' Each call opens its own connection on the application's connection string; it also runs
        ' updates, for which the loaded table stays empty.
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Using cmd As New SQLiteCommand(pstrSQL, cnn)
                dt.Load(cmd.ExecuteReader())
            End Using
        End Using
        Return dt
    End Function
#End Region

    <Fact>
    Public Sub NewOrderTakesTheCustomerPickedInTheSearch()
        Dim frm As frmDEPmain = OpenMain()
        Dim intOrderID As Integer = 0
        ' The editor's own customer search button opens the search form, which the handler below
        ' fills in.
        Edit(frm.btnNew, Sub(ed)
                              Assert.Equal("CALRODOR Express - New Order", ed.Text)
                              ed.BtnCustSearch.PerformClick()
                              Assert.Equal("100002", ed.TxtCustNo.Text)
                              Assert.Equal("VALLEY GROCERY", ed.lblCustomer.Text.Trim)
                              Assert.True(ed.grpItemEntry.Enabled)
                              ' The order ID is read while the editor is open, because ObjSelOrder
                              ' lives in the shared settings; it is checked in the database after
                              ' the editor closes.
                              intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                          End Sub,
              Function(f)
                  Dim fs = TryCast(f, FrmDEPCustSearch)
                  If fs Is Nothing Then Return False
                  ' The number box is cleared so the search runs on the name alone.
                  fs.txtCustNo.Text = ""
                  fs.txtCustName.Text = "VALLEY"
                  fs.btnFind.PerformClick()
                  ' First throws if the find did not list customer 100002.
                  Dim intRow As Integer = (From r As DataGridViewRow In fs.dgCusts.Rows Where CStr(r.Cells("Num").Value) = "100002").First().Index
                  Dim rc As Drawing.Rectangle = fs.dgCusts.GetCellDisplayRectangle(1, intRow, False)
                  ' A double-click in column 1, 5 pixels inside the cell's corner, picks the row.
                  Raise(fs.dgCusts, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, rc.X + 5, rc.Y + 5, 0))
                  Return True
              End Function)
        ' Runs after Edit returns, by which time the editor has closed.
        Assert.Equal("100002", Query("select CustNum from ORDERS where OrderID = " & intOrderID).Rows(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub QuantityDialogChangesTheLine()
        Dim frm As frmDEPmain = OpenMain()
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              EnterData(ed, "200101")
                              ' A newly entered item starts at quantity 1.
                              Assert.Equal("1", Cell(ed.DgLines, "200101", "Qty"))
                              ' Clicking the quantity cell opens the quantity dialog, which the
                              ' handler below answers.
                              ClickCell(ed.DgLines, "200101", "Qty")
                              ' 7 replaces the 1 rather than adding to it.
                              Assert.Equal("7", Cell(ed.DgLines, "200101", "Qty"))
                          End Sub,
              Function(f)
                  Dim fq = TryCast(f, DiaZALVERIAQty)
                  If fq Is Nothing Then Return False
                  ' Key 7 and then Enter accept the new quantity.
                  fq.Btn7.PerformClick()
                  fq.BtnEnter.PerformClick()
                  Return True
              End Function)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ItemsAndQuantitiesFromTheEntryBoxWithTotals()
        Dim frm As frmDEPmain = OpenMain()
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              ' An item number followed by a plain number sets that line's
                              ' quantity, so 200101 ends at 4 instead of a new line being added.
                              EnterData(ed, "200101")
                              EnterData(ed, "4")
                              ' The scanned code is expected to land on the 200202 line with
                              ' quantity 1.
                              EnterData(ed, "070123002021")
                              Assert.Equal("4", Cell(ed.DgLines, "200101", "Qty"))
                              Assert.Equal("1", Cell(ed.DgLines, "200202", "Qty"))
                              Assert.Equal("2", ed.LblItemCnt.Text)
                              ' The piece count sums quantities, 4 + 1 = 5, while the item count
                              ' counts lines, 2.
                              Assert.Equal("5", ed.LblPieceCnt.Text)
                              Assert.Equal("59.40", ed.LblOrdTot.Text)
                          End Sub)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ItemSearchAddsTheLineKeyedForTheFoundItem()
        Dim frm As frmDEPmain = OpenMain()
        Dim seen = Edit(frm.btnNew, Sub(ed)
                                         Assert.True(ed.UpdateCustBox("100001"))
                                         ' Text that matches no item number opens the item search
                                         ' form.
                                         EnterData(ed, "CRUNCHY")
                                         Assert.Equal("2", Cell(ed.DgLines, "200202", "Qty"))
                                         ' After the search, focus must be back in the entry box
                                         ' for the next entry.
                                         Assert.True(ed.TxtEnteredData.Focused)
                                     End Sub,
                         Function(f)
                             Dim fs = TryCast(f, FrmDEPItemSearch2)
                             ' Any other dialog is answered No.
                             If fs Is Nothing Then Return ClickButton(f, "No")
                             ' Making the 200202 cell current selects that item; 2 and then Enter
                             ' set its quantity, and the handler closes the form itself.
                             fs.dg.CurrentCell = (From r As DataGridViewRow In fs.dg.Rows Where CStr(r.Cells("ItemNum").Value) = "200202").First().Cells("ItemNum")
                             fs.btn2.PerformClick()
                             fs.btnEnter.PerformClick()
                             fs.Close()
                             Return True
                         End Function)
        ' The list is compared as one joined string, so a failure shows every recorded entry.
        Assert.Equal("", String.Join(" / ", seen))
        frm.Close()
    End Sub

    ' Slip: Yes to a discontinued item's substitute added the discontinued item.
    <Fact>
    Public Sub DiscontinuedItemTakesItsSubstituteOnYes()
        Dim frm As frmDEPmain = OpenMain()
        ' In the local database, after OpenMain's import, 200101 is marked discontinued with
        ' 200102 as its substitute.
        Query("update ITEMS set Status = 'D', SubItem = '200102' where ItemNum = '200101'")
        ' Every message box is answered Yes, including the offer of the substitute.
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              EnterData(ed, "200101")
                              Assert.Equal("1", Cell(ed.DgLines, "200102", "Qty"))
                              ' Exactly one line must exist: the substitute, without the
                              ' discontinued item.
                              Assert.Equal(1, ed.DgLines.RowCount)
                          End Sub,
              Function(f) ClickButton(f, "Yes"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceOverrideSetsTheLinePrice()
        Dim frm As frmDEPmain = OpenMain()
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              EnterData(ed, "200101")
                              EnterData(ed, "2")
                              ' Clicking the extended cell opens the override dialog.
                              ClickCell(ed.DgLines, "200101", "Extended")
                              Assert.Equal("8.5", Cell(ed.DgLines, "200101", "Override"))
                              ' Extended is quantity times override price, 2 × 8.50 = 17, and with
                              ' one line the order total is 17.00.
                              Assert.Equal("17", Cell(ed.DgLines, "200101", "Extended"))
                              Assert.Equal("17.00", ed.LblOrdTot.Text)
                          End Sub,
              Function(f)
                  Dim fp = TryCast(f, DiaZALVERIAOverridePrc)
                  If fp Is Nothing Then Return False
                  fp.TxtNewPrice.Text = "8.50"
                  fp.btnSave.PerformClick()
                  Return True
              End Function)
        frm.Close()
    End Sub

    ''' <summary>
    ''' A credit (set in the header) takes a reason per line, but no price override: the override
    ''' dialog tells why and offers no save.
    ''' </summary>
    <Fact>
    Public Sub CreditTakesLineReasonsButNoPriceOverride()
        Dim frm As frmDEPmain = OpenMain()
        Dim strPriceMessage As String = ""
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              ' The handler answers the header dialog with order type 1-Credit and
                              ' the first default reason.
                              ed.BtnHeader.PerformClick()
                              ' IntType 1 confirms that the header saved the credit type.
                              Assert.Equal(1, ObjSettings.ObjSelOrder.IntType)
                              EnterData(ed, "200103")
                              ' Clicking the CR cell opens the line reason form, where E-Expired
                              ' is chosen.
                              ClickCell(ed.DgLines, "200103", "CR")
                              Assert.Equal("E", Cell(ed.DgLines, "200103", "CR"))
                              ClickCell(ed.DgLines, "200103", "Extended")
                              ' An Override of 0 shows that no price was taken.
                              Assert.Equal("0", Cell(ed.DgLines, "200103", "Override"))
                          End Sub,
              Function(f)
                  If TypeOf f Is DiaZALVERIAOrderHeader Then
                      Dim fh = CType(f, DiaZALVERIAOrderHeader)
                      fh.cboOrderType.SelectedItem = "1-Credit"
                      fh.cboDefReason.SelectedIndex = 0
                      fh.btnSave.PerformClick()
                      Return True
                  ElseIf TypeOf f Is FrmDEPLineReason Then
                      Dim fr = CType(f, FrmDEPLineReason)
                      fr.cboReason.SelectedItem = "E-Expired"
                      fr.btnSave.PerformClick()
                      Return True
                  ElseIf TypeOf f Is DiaZALVERIAOverridePrc Then
                      Dim fp = CType(f, DiaZALVERIAOverridePrc)
                      ' Records the message and whether save is enabled as "text|False"; the
                      ' Boolean joins as True or False.
                      strPriceMessage = fp.lblMessage.Text & "|" & fp.btnSave.Enabled
                      fp.TxtNewPrice.Text = "1.00"
                      ' With save disabled the click has no effect, because PerformClick does
                      ' nothing for a button that cannot be selected.
                      fp.btnSave.PerformClick()
                  End If
                  ' False is returned for the override dialog too, so the watcher closes it.
                  Return False
              End Function)
        Assert.Equal("Can only override price on an order|False", strPriceMessage)
        frm.Close()
    End Sub

    ' Slip: a credit's item was only looked up, and a quantity typed next was refused.
    <Fact>
    Public Sub CreditLineTakesTheItemThenItsQuantity()
        Dim frm As frmDEPmain = OpenMain()
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              ed.BtnHeader.PerformClick()
                              EnterData(ed, "200103")
                              ' The 12 follows the item directly, so it must become the credit
                              ' line's quantity.
                              EnterData(ed, "12")
                              Assert.Equal("12", Cell(ed.DgLines, "200103", "Qty"))
                          End Sub,
              Function(f)
                  Dim fh = TryCast(f, DiaZALVERIAOrderHeader)
                  If fh Is Nothing Then Return False
                  fh.cboOrderType.SelectedItem = "1-Credit"
                  fh.cboDefReason.SelectedIndex = 0
                  fh.btnSave.PerformClick()
                  Return True
              End Function)
        frm.Close()
    End Sub

    <Fact>
    Public Sub DeleteRemovesALineAndThenTheOrder()
        Dim frm As frmDEPmain = OpenMain()
        Dim intOrderID As Integer = 0
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100001"))
                              ' Captured before the editor deletes the order.
                              intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                              EnterData(ed, "200101")
                              EnterData(ed, "200102")
                              ' Clicking the description cell selects the 200101 line for
                              ' BtnLineDel.
                              ClickCell(ed.DgLines, "200101", "ItemDesc")
                              ed.BtnLineDel.PerformClick()
                              Assert.Equal(1, ed.DgLines.RowCount)
                              Assert.Equal("200102", Cell(ed.DgLines, "200102", "Item"))
                              ' Deleting the order brings up message boxes, which the handler
                              ' answers OK.
                              ed.BtnDelete.PerformClick()
                          End Sub,
              Function(f) ClickButton(f, "OK"))
        ' The order row remains after the delete with status 9, and one of the two lines entered
        ' is still in ORDERLINES.
        Assert.Equal(9L, CLng(Query("select status from ORDERS where OrderID = " & intOrderID).Rows(0)(0)))
        Assert.Equal(1L, CLng(Query("select count(*) from ORDERLINES where OrderID = " & intOrderID).Rows(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>
    ''' The header's PO, message and route are what the order keeps after the editor saves it. A
    ''' save that fails (an order number that is not a number) ends a send there, with its error.
    ''' </summary>
    <Fact>
    Public Sub HeaderEntriesOutliveTheSave()
        Dim frm As frmDEPmain = OpenMain()
        Dim intOrderID As Integer = 0
        Dim lstSeen As List(Of String) = Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100003"))
                              intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                              ' The header dialog sets route, PO and message.
                              ed.BtnHeader.PerformClick()
                              EnterData(ed, "200201")
                              ' A remote order number that is not a number makes the send fail,
                              ' and the message must name the bad value.
                              ed.TxtRemoteOrderNo.Text = "X1"
                              ed.BtnSend.PerformClick()
                              Assert.Contains("X1", ed.LblMessage.Text)
                              ' A numeric value is restored before exiting, so the save on exit
                              ' goes through.
                              ed.TxtRemoteOrderNo.Text = intOrderID.ToString
                              ed.BtnExit.PerformClick()
                          End Sub,
              Function(f)
                  Dim fh = TryCast(f, DiaZALVERIAOrderHeader)
                  If fh Is Nothing Then Return False
                  fh.txtRoute.Text = "R12"
                  fh.txtPO.Text = "PO-4471"
                  fh.txtMessage.Text = "Deliver after 2pm"
                  fh.btnSave.PerformClick()
                  Return True
              End Function)
        Dim dr As DataRow = Query("select Route, PONum, Message, status from ORDERS where OrderID = " & intOrderID).Rows(0)
        ' Status is compared as text whatever type SQLite returns it in.
        Assert.Equal({"R12", "PO-4471", "Deliver after 2pm", "1"}, {dr(0), dr(1), dr(2), dr(3).ToString})
        Assert.Empty(lstSeen)
        frm.Close()
    End Sub

    ''' <summary>
    ''' The keypad enters a customer of another salesman, who is not in the customer list, and then
    ''' an item.
    ''' </summary>
    <Fact>
    Public Sub KeypadEntersACustomerOffTheListAndAnItem()
        Dim frm As frmDEPmain = OpenMain()
        ' strKeys is captured by the handler, so changing it between the two keypad openings
        ' changes what gets typed.
        Dim strKeys As String = "100004"
        Edit(frm.btnNew, Sub(ed)
                              ' Double-clicking the customer number box opens the keypad.
                              Raise(ed.TxtCustNo, "OnDoubleClick", EventArgs.Empty)
                              Assert.Equal("RIVERSIDE DELI", ed.lblCustomer.Text.Trim)
                              Assert.True(ed.grpItemEntry.Enabled)
                              Assert.Equal("100004", ObjSettings.ObjSelOrder.StrCustNum)
                              ' After each keypad entry, LblMessage must not contain the text
                              ' SelectionLength.
                              Assert.DoesNotContain("SelectionLength", ed.LblMessage.Text)
                              strKeys = "200102"
                              ' Btn10Key opens the keypad again, this time for an item.
                              ed.Btn10Key.PerformClick()
                              Assert.Equal("1", Cell(ed.DgLines, "200102", "Qty"))
                              Assert.DoesNotContain("SelectionLength", ed.LblMessage.Text)
                          End Sub,
              Function(f)
                  Dim fk = TryCast(f, DiaZALVERIA10KeyLg)
                  If fk Is Nothing Then Return False
                  For Each ch As Char In strKeys
                      ' Key buttons are found by name, Btn followed by the digit, among the
                      ' dialog's direct controls.
                      CType(fk.Controls("Btn" & ch), Button).PerformClick()
                  Next
                  fk.BtnEnter.PerformClick()
                  Return True
              End Function)
        frm.Close()
    End Sub

    ''' <summary>
    ''' A scanned code shows when this customer last had the item on a sent order (the newest one,
    ''' dated tomorrow here, as other tests may send orders today).
    ''' </summary>
    <Fact>
    Public Sub ScannedItemShowsTheCustomersLastOrder()
        Dim frm As frmDEPmain = OpenMain()
        ' Tomorrow's date in yyyy-MM-dd, the form in which the label is expected to show it.
        Dim strDate As String = Today.AddDays(1).ToString("yyyy-MM-dd")
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            ' Both statements run in one command; the line takes max(OrderID), which is the order
            ' just inserted provided no other order is added in between.
            Using cmd As New SQLiteCommand("insert into ORDERS (EntryDt, CustNum, status, type) values (@D, '100002', 2, 0); " &
                                           "insert into ORDERLINES (OrderID, LineNum, ItemNum, Qty, Unit) values ((select max(OrderID) from ORDERS), 1, '200102', '6', '0')", cnn)
                cmd.Parameters.AddWithValue("@D", strDate)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Edit(frm.btnNew, Sub(ed)
                              Assert.True(ed.UpdateCustBox("100002"))
                              ' The label must show the inserted date and quantity 6, so the scan
                              ' has to resolve to the inserted line's item.
                              EnterData(ed, "070123001024")
                              Assert.Equal("Last Ordered: " & strDate & " (6)", ed.LblLastOrdered.Text.Trim)
                          End Sub)
        frm.Close()
    End Sub

    ''' <summary>
    ''' A new user turns Order Entry V2 on in Mode Settings, fetches the host files, enters an order
    ''' with a header and three lines (one at an overridden price) and a credit whose line has its
    ''' own reason, saves both, opens them again and finds header and lines as entered.
    ''' </summary>
    <Fact>
    Public Sub NewUserEntersSavesAndReopensOrdersInV2()
        ' Built directly rather than through OpenMain, so the settings start from what Mode
        ' Settings saves.
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        ' V2 starts off, so the test proves that the Mode Settings save turns it on.
        ObjSettings.BlnOrdEntryV2 = False
        ObjSettings.BlnAdminMode = True ' past the Mode Settings login
        ' The menu item opens the Mode Settings form modally; btnEdit is pressed before the fields
        ' are set, and btnSave after.
        Drive(Of FrmDEPMode)(AddressOf frm.ModeSettingsToolStripMenuItem.PerformClick,
                             Sub(fm)
                                 fm.btnEdit.PerformClick()
                                 fm.txtSlsmnNo.Text = "12"
                                 fm.ChkOrdEntryV2.Checked = True
                                 fm.chkAllowPO.Checked = True
                                 fm.chkAllowPriceChg.Checked = True
                                 fm.chkAllowedCR.Checked = True
                                 fm.btnSave.PerformClick()
                             End Sub)
        Assert.True(ObjSettings.BlnOrdEntryV2)
        ' Host files are loaded only after the new salesman number has been saved.
        LoadHostFiles()

        Dim strHeader As String = ""
        Dim strOverride As String = ""
        Dim lstHeaders As New List(Of String)
        Dim dialogs As Func(Of Form, Boolean) =
            Function(f)
                If TypeOf f Is DiaZALVERIAOrderHeader Then
                    Dim fh = CType(f, DiaZALVERIAOrderHeader)
                    ' Every header dialog is recorded as type|PO|message, including those opened
                    ' in the reopen phase.
                    lstHeaders.Add(fh.cboOrderType.Text & "|" & fh.txtPO.Text & "|" & fh.txtMessage.Text)
                    ' With strHeader empty the header is only read, and False lets the watcher
                    ' close it unsaved.
                    If strHeader = "" Then Return False
                    ' strHeader holds type|PO|message: "0-Order|PO-1001|Call on arrival" gives
                    ' type 0-Order, PO PO-1001 and that message.
                    fh.cboOrderType.SelectedItem = strHeader.Split("|"c)(0)
                    fh.txtPO.Text = strHeader.Split("|"c)(1)
                    fh.txtMessage.Text = strHeader.Split("|"c)(2)
                    fh.btnSave.PerformClick()
                ElseIf TypeOf f Is DiaZALVERIAOverridePrc Then
                    ' Every override in this test sets 19.00.
                    CType(f, DiaZALVERIAOverridePrc).TxtNewPrice.Text = "19.00"
                    CType(f, DiaZALVERIAOverridePrc).btnSave.PerformClick()
                ElseIf TypeOf f Is FrmDEPLineReason Then
                    CType(f, FrmDEPLineReason).cboReason.SelectedItem = "E-Expired"
                    CType(f, FrmDEPLineReason).btnSave.PerformClick()
                Else
                    ' Any other dialog stays unhandled.
                    Return False
                End If
                Return True
            End Function
        Dim intOrder, intCredit As Integer
        strHeader = "0-Order|PO-1001|Call on arrival"
        Edit(frm.btnNew, Sub(ed)
                             ed.TxtCustNo.Text = "100001"
                             ' Validated is raised directly instead of calling UpdateCustBox, so
                             ' the customer goes through the path taken when leaving the box.
                             Raise(ed.TxtCustNo, "OnValidated", EventArgs.Empty)
                             ed.BtnHeader.PerformClick()
                             EnterData(ed, "200101")
                             EnterData(ed, "3")
                             ' The scanned code is expected to add item 200201, whose Extended
                             ' cell is clicked below for the override.
                             EnterData(ed, "070123002014")
                             EnterData(ed, "200301")
                             ClickCell(ed.DgLines, "200201", "Extended")
                             intOrder = ObjSettings.ObjSelOrder.IntOrderID
                             ed.BtnExit.PerformClick()
                         End Sub, dialogs)
        strHeader = "1-Credit|CR-2002|Damaged in transit"
        Edit(frm.btnNew, Sub(ed)
                             ed.TxtCustNo.Text = "100002"
                             Raise(ed.TxtCustNo, "OnValidated", EventArgs.Empty)
                             ed.BtnHeader.PerformClick()
                             EnterData(ed, "200103")
                             ClickCell(ed.DgLines, "200103", "CR")
                             ' The ID is captured before exit so the reopen loop can find this
                             ' credit in the orders grid.
                             intCredit = ObjSettings.ObjSelOrder.IntOrderID
                             ed.BtnExit.PerformClick()
                         End Sub, dialogs)

        ' From here, headers are only recorded, never changed.
        strHeader = ""
        lstHeaders.Clear()
        Dim strLines As New List(Of String)
        For Each intID As Integer In {intOrder, intCredit}
            ' Column 5 of the orders grid holds the order ID; making its cell current selects that
            ' order for btnEdit, and First throws if the order is not listed.
            frm.dgOrders.CurrentCell = (From r As DataGridViewRow In frm.dgOrders.Rows Where CInt(r.Cells(5).Value) = intID).First().Cells(5)
            Edit(frm.btnEdit, Sub(ed)
                                  Assert.Equal("CALRODOR Express - Order Edit", ed.Text)
                                  For Each r As DataGridViewRow In ed.DgLines.Rows
                                      ' Value.ToString fails on an empty cell, so every column
                                      ' must hold a value; an empty CR still joins with a trailing
                                      ' space, as in "200101 3 0 28.8 ".
                                      strLines.Add(String.Join(" ", {"Item", "Qty", "Override", "Extended", "CR"}.Select(Function(c) r.Cells(c).Value.ToString)))
                                  Next
                                  ed.BtnHeader.PerformClick()
                              End Sub, dialogs)
        Next
        Assert.Equal({"0-Order|PO-1001|Call on arrival", "1-Credit|CR-2002|Damaged in transit"}, lstHeaders)
        ' 200201 at override 19 and quantity 1 gives Extended 19, lines without an override keep
        ' Override 0, and the credit line carries reason E; the order's lines come back with the
        ' last entered first.
        Assert.Equal({"200301 1 0 4.86 ", "200201 1 19 19 ", "200101 3 0 28.8 ", "200103 1 0 11.2 E"}, strLines)
        frm.Close()
    End Sub
End Class
