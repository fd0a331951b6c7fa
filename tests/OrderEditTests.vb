Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' Order editing from the main window (Create New, Edit Selected, the grid's Edit) with the
''' customers, items and prices of the sample host (salesman 12), and the rules its slips touched.
''' </summary>
Public Class OrderEditTests

#Region "Helpers"
    ''' <summary>
    ''' Loads the host's customers, items and prices as the Update buttons do, runs pBefore (which
    ''' may make orders) and opens the main window.
    ''' </summary>
    Private Shared Function OpenMain(Optional pBefore As Action = Nothing) As frmDEPmain
        ' With version-2 entry off, the order buttons open frmDEPOrderEdit, the type the tests
        ' drive.
        ObjSettings.BlnOrdEntryV2 = False
        ObjSettings.StrHostCALRODORFolder = "/QDLS/CALRODORExp"
        ObjSettings.IntModeIndex = 0
        ObjSettings.StrSlsmnNo = "12"
        ' No alternate salesman means the customer list holds only salesman 12's customers.
        ' CustomerNumberOutsideTheListStartsTheOrder relies on this.
        ObjSettings.StrAltSRNos = ""
        ObjSettings.StrImportItemFile = "ITEMS"
        ObjSettings.StrCatsToExclude = ""
        ObjSettings.BlnJSONFiles = False
        ObjSettings.BlnShowPricing = True
        ObjSettings.BlnTestCnnOnStart = False
        ObjSettings.BlnAutoUpdateFiles = False
        ' Quantity entry is off so that Enter on an item adds it with quantity 1. Credits,
        ' pre-books and retail inventory are allowed so those order types appear in the type list.
        ObjSettings.BlnQtyEntry = False
        ObjSettings.BlnAllowCR = True
        ObjSettings.BlnAllowPrebooks = True
        ObjSettings.BlnAllowRetailInv = True
        ' These reason entries fill the line-reason dialog. "E-Expired" is chosen there and stored
        ' as "E".
        ObjSettings.StrReasons = "D-Damaged,E-Expired"
        ' The host is needed only for the three imports and is disposed before the window opens.
        ' With the connection test and auto-update off, the window never reaches it.
        Using host As New FtpHost()
            host.UseInSettings()
            ' AndAlso stops at the first import that fails, and the assertion then fails the test.
            Assert.True(ObjSettings.ObjHostServer.ImportCustomerFile() AndAlso ObjSettings.ObjHostServer.ImportItemFile() AndAlso
                        ObjSettings.ObjHostServer.ImportPriceFile())
        End Using
        ' pBefore runs after the imports, so it can change imported rows, and before the window,
        ' so the order grid already shows the orders it made.
        pBefore?.Invoke()
        Dim frm As New frmDEPmain()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Runs pOpen, which shows a T modally, and pAct on that form. pDialog is asked about every
    ''' other modal form and returns what to do with it, or Nothing to let the watcher close it.
    ''' Each action runs from its form's own message loop, so the watcher keeps closing the message
    ''' boxes the action opens; a form still open afterwards is closed.
    ''' </summary>
    Private Shared Sub Drive(Of T As Form)(pOpen As Action, pAct As Action(Of T), Optional pDialog As Func(Of Form, Action) = Nothing)
        ' These are the forms that have already been handed an action. The watcher answers True
        ' for them on later calls, so they are neither driven twice nor closed by the watcher.
        Dim lstStarted As New List(Of Form)
        ' Only the first exception raised inside an action is kept. It is rethrown on the test's
        ' thread after pOpen returns.
        Dim exFail As Exception = Nothing
        Dim Start = Sub(f As Form, act As Action)
                        lstStarted.Add(f)
                        ' BeginInvoke queues the action on the form's message loop, so the watcher
                        ' callback returns at once. The action runs once the modal loop is
                        ' pumping, while pOpen is still blocked in ShowDialog.
                        f.BeginInvoke(New MethodInvoker(Sub()
                                                            Try
                                                                act()
                                                            Catch ex As Exception
                                                                ' Assertion failures inside an action would
                                                                ' otherwise be raised in the message loop. Catching
                                                                ' them here lets the test report them.
                                                                If exFail Is Nothing Then exFail = ex
                                                            End Try
                                                            ' Closing a form that is still visible ends its
                                                            ' ShowDialog, so pOpen, or the action that opened
                                                            ' this dialog, can continue.
                                                            If f.Visible Then f.Close()
                                                        End Sub))
                    End Sub
        Using w As New DialogWatcher(Function(f As Form)
                                         If lstStarted.Contains(f) Then Return True
                                         Dim act As Action = Nothing
                                         If TypeOf f Is T Then
                                             act = Sub() pAct(CType(f, T))
                                         ElseIf pDialog IsNot Nothing Then
                                             act = pDialog(f)
                                         End If
                                         ' Returning False leaves the form to the watcher, which
                                         ' closes it.
                                         If act Is Nothing Then Return False
                                         Start(f, act)
                                         Return True
                                     End Function)
            ' pOpen returns only after the modal T and every dialog it opened have closed.
            pOpen()
            ' ExceptionDispatchInfo rethrows with the original stack trace, so the failure points
            ' at the line inside the action.
            If exFail IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exFail).Throw()
            ' If T never opened, the titles the watcher saw are listed to show what appeared
            ' instead.
            Assert.True(lstStarted.Count > 0, GetType(T).Name & " not opened: " & String.Join(" / ", w.Seen))
        End Using
    End Sub

    ''' <summary>Selects the order's row in the main grid and clicks Edit Selected.</summary>
    Private Shared Sub EditSelected(frm As frmDEPmain, intOrderID As Integer, pAct As Action(Of frmDEPOrderEdit), Optional pDialog As Func(Of Form, Action) = Nothing)
        ' Setting the current cell selects the order's row, which Edit Selected then opens.
        frm.dgOrders.CurrentCell = frm.dgOrders.Rows(RowOf(frm.dgOrders, intOrderID.ToString, "OrderID")).Cells("OrderID")
        Drive(AddressOf frm.btnEdit.PerformClick, pAct, pDialog)
    End Sub

    ''' <summary>Makes an order of customer pstrCust with lines of unit 0 ("item:qty"), as the editor's classes do.</summary>
    Private Shared Function MakeOrder(pstrCust As String, ParamArray pstrLines As String()) As Integer
        ' A new shared order replaces whatever the editor selected before. It is saved before its
        ' lines are added, and its ID is returned.
        ObjSettings.ObjSelOrder = New ClsSQLOrder
        ObjSettings.ObjSelOrder.StrCustNum = pstrCust
        Assert.True(ObjSettings.ObjSelOrder.SaveOrder())
        For Each strLine In pstrLines
            ' For example, "200103:2" adds item 200103 with quantity 2 in unit "0".
            Assert.True(ObjSettings.ObjSelOrder.ObjLines.AddItem(strLine.Split(":"c)(0), CInt(strLine.Split(":"c)(1)), "0"))
        Next
        Return ObjSettings.ObjSelOrder.IntOrderID
    End Function

    Private Shared Sub Raise(c As Control, pstrMethod As String, e As EventArgs)
        ' The protected OnXxx method is found by name and by the exact type of e. This raises the
        ' control's own event as real input would, with no input device.
        c.GetType().GetMethod(pstrMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function RowOf(dg As DataGridView, pstrValue As String, Optional pstrColumn As String = "Item") As Integer
        For Each r As DataGridViewRow In dg.Rows
            ' The first row whose trimmed value matches wins. A missing value throws, naming the
            ' value that was searched for.
            If CStr(r.Cells(pstrColumn).Value).Trim = pstrValue Then Return r.Index
        Next
        Throw New Exception("no row " & pstrValue)
    End Function

    ''' <summary>Clicks (or double-clicks) the cell of pstrColumn in row intRow with the mouse.</summary>
    Private Shared Sub ClickCell(dg As DataGridView, intRow As Integer, pstrColumn As String, Optional intClicks As Integer = 1)
        ' The display rectangle is measured for the visible cell, and the click lands at its
        ' centre.
        Dim rc As Drawing.Rectangle = dg.GetCellDisplayRectangle(dg.Columns(pstrColumn).Index, intRow, False)
        ' A down and up at the same point make the grid treat it as a click on that cell. With
        ' intClicks 2, the double-click is raised as well.
        Dim e As New MouseEventArgs(MouseButtons.Left, intClicks, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0)
        Raise(dg, "OnMouseDown", e)
        Raise(dg, "OnMouseUp", e)
        If intClicks = 2 Then Raise(dg, "OnMouseDoubleClick", e)
    End Sub

    ''' <summary>The editor's lines as "item/unit/qty", in grid order.</summary>
    Private Shared Function Lines(dg As DataGridView) As String
        ' For example, a line of item 200101 in unit 0 with quantity 1 reads "200101/0/1".
        Return String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells("Item").Value}/{r.Cells("Unit").Value}/{r.Cells("Qty").Value}"))
    End Function

    Private Shared Function Scalar(pstrSQL As String) As Object
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Using cmd As New SQLiteCommand(pstrSQL, cnn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
#End Region

    <Fact>
    Public Sub CreateNewSavesACreditWithItsLinesAndTheGridCountsThem()
        Dim frm = OpenMain()
        Dim intOrderID As Integer = 0
        Drive(Of frmDEPOrderEdit)(AddressOf frm.btnNew.PerformClick,
            Sub(ed)
                Assert.Equal("CALRODOR Express - New Order", ed.Text)
                ed.btnCustSearch.PerformClick()
                Assert.Equal("100002", ed.txtCustNo.Text)
                Assert.Equal("VALLEY GROCERY", ed.lblCustomer.Text)
                ed.cboOrderType.SelectedItem = "1-Credit"
                ' An item number and Enter: with quantity entry off the line gets quantity 1.
                ed.txtItemNo.Text = "200101"
                Raise(ed.txtItemNo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                ed.btnItemSearch.PerformClick()
                ed.btn10Key.PerformClick()
                ' Clicking the CR cell of 200202 opens the reason dialog, where "E-Expired" is
                ' chosen.
                ClickCell(ed.dgLines, RowOf(ed.dgLines, "200202"), "CR")
                ' Each line comes by a different route: Enter on the item box gives quantity 1,
                ' the item search keys 4, and the 10-key pad keys 2.
                Assert.Equal("200101/0/1,200202/0/4,200301/0/2", Lines(ed.dgLines))
                Assert.Equal("E", ed.dgLines.Rows(RowOf(ed.dgLines, "200202")).Cells("CR").Value)
                Assert.Equal("3", ed.lblItemCnt.Text)
                ' The piece count is 1 + 4 + 2 = 7.
                Assert.Equal("7", ed.lblPieceCnt.Text)
                ' 9.60 + 4 x 21.00 + 2 x 4.86
                Assert.Equal("103.32", ed.lblOrdTot.Text)
                ' The ID is read from the shared order before the editor closes, so the grid row
                ' can be found afterwards.
                intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                ed.btnExit.PerformClick()
            End Sub,
            Function(f)
                Dim fc = TryCast(f, FrmDEPCustSearch)
                If fc IsNot Nothing Then Return Sub()
                                                    fc.txtSlsrep.Text = ""
                                                    fc.txtCustNo.Text = ""
                                                    fc.txtCustName.Text = "VALLEY"
                                                    fc.btnFind.PerformClick()
                                                    ' Double-clicking the Customer cell of 100002's row
                                                    ' picks that customer.
                                                    ClickCell(fc.dgCusts, RowOf(fc.dgCusts, "100002", "Num"), "Customer", 2)
                                                End Sub
                Dim fs = TryCast(f, FrmDEPItemSearch2)
                If fs IsNot Nothing Then Return Sub()
                                                    fs.txtItem.Text = "CRUNCHY BBQ"
                                                    fs.btnFind.PerformClick()
                                                    fs.dg.CurrentCell = fs.dg.Rows(0).Cells("Item")
                                                    ' Key 4, then Enter, adds the found item with
                                                    ' quantity 4. Cancel closes the search without
                                                    ' adding more.
                                                    fs.btn4.PerformClick()
                                                    fs.btnEnter.PerformClick()
                                                    fs.btnCancel.PerformClick()
                                                End Sub
                Dim fk = TryCast(f, DiaZALVERIA10Key)
                If fk IsNot Nothing Then Return Sub()
                                                    For Each c As Char In "200301"
                                                        ' The keypad's digit buttons are named "btn" plus
                                                        ' the digit.
                                                        CType(fk.Controls("btn" & c), Button).PerformClick()
                                                    Next
                                                    ' The first Enter takes the item number. The next
                                                    ' btn2 and Enter give it quantity 2.
                                                    fk.btnEnter.PerformClick()
                                                    Assert.Equal("200301", fk.txtItem.Text)
                                                    fk.btn2.PerformClick()
                                                    fk.btnEnter.PerformClick()
                                                    fk.btnClose.PerformClick()
                                                End Sub
                Dim fr = TryCast(f, FrmDEPLineReason)
                If fr IsNot Nothing Then Return Sub()
                                                    fr.cboReason.SelectedItem = "E-Expired"
                                                    fr.btnSave.PerformClick()
                                                End Sub
                Return Nothing
            End Function)
        Dim row = frm.dgOrders.Rows(RowOf(frm.dgOrders, intOrderID.ToString, "OrderID"))
        ' The grid shows order type "1-Credit" as "Credit Request".
        Assert.Equal("Credit Request", row.Cells("OrderType").Value)
        Assert.Equal(3L, CLng(row.Cells("LineCnt").Value))
        Assert.Equal(7L, CLng(row.Cells("QtyCnt").Value))
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditSelectedChangesQuantityUnitAndLinesAndTheGridEditReopensThem()
        Dim intOrderID As Integer = 0
        Dim frm = OpenMain(Sub() intOrderID = MakeOrder("100003", "200103:2", "200302:3", "200203:5"))
        EditSelected(frm, intOrderID,
            Sub(ed)
                Assert.Equal("CALRODOR Express - Order Edit", ed.Text)
                ' Clicking the Qty cell opens the quantity dialog for 200103, where btn6 turns its
                ' 2 into 6.
                ClickCell(ed.dgLines, RowOf(ed.dgLines, "200103"), "Qty")
                ' Clicking the UM cell opens the same dialog for 200302, which changes only its
                ' unit, to 1-EA. Its quantity stays 3.
                ClickCell(ed.dgLines, RowOf(ed.dgLines, "200302"), "UM")
                ' The last line is deleted; a later refresh of the grid still finds a row to select.
                ClickCell(ed.dgLines, RowOf(ed.dgLines, "200203"), "Item")
                ed.btnLineDel.PerformClick()
                ' Showing all columns refreshes the grid after the delete, and the message label
                ' must stay free of errors.
                ed.chkShowAllCol.Checked = True
                Assert.DoesNotContain("Error", ed.lblMessage.Text)
                Assert.Equal("200103/0/6,200302/1/3", Lines(ed.dgLines))
                Assert.Equal("EA", ed.dgLines.Rows(1).Cells("UM").Value)
                ed.btnExit.PerformClick()
            End Sub,
            Function(f)
                Dim fq = TryCast(f, FrmDEPQty)
                If fq Is Nothing Then Return Nothing
                Return Sub()
                           ' The dialog is shared by both clicks, so the line selected in the
                           ' order decides which change to make.
                           If ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem = "200103" Then
                               fq.btn6.PerformClick()
                           Else
                               fq.cboUnit.SelectedItem = "1-EA"
                           End If
                           fq.btnEnter.PerformClick()
                       End Sub
            End Function)
        Dim intRow As Integer = RowOf(frm.dgOrders, intOrderID.ToString, "OrderID")
        Assert.Equal(2L, CLng(frm.dgOrders.Rows(intRow).Cells("LineCnt").Value))
        ' The quantities 6 + 3 give the 9 pieces counted for the 2 remaining lines.
        Assert.Equal(9L, CLng(frm.dgOrders.Rows(intRow).Cells("QtyCnt").Value))
        Dim rc = frm.dgOrders.GetCellDisplayRectangle(frm.dgOrders.Columns("Customer").Index, intRow, False)
        ' A right-button release over the Customer cell brings up the grid's menu, whose Edit
        ' reopens the order with the saved lines.
        Raise(frm.dgOrders, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, rc.X + 5, rc.Y + 5, 0))
        Drive(Of frmDEPOrderEdit)(AddressOf frm.EditToolStripMenuItem.PerformClick,
            Sub(ed) Assert.Equal("200103/0/6,200302/1/3", Lines(ed.dgLines)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ALineInAUnitAboveTheSellingUnitIsPricedUpFromIt()
        Dim intOrderID As Integer = 0
        Dim frm = OpenMain(Sub()
                               ' The candy bar sells by the BX (unit 3 here) at 58.32; a PL holds 4 of them.
                               Scalar("UPDATE Items SET StdSell = '3', UM4 = 'PL', QM4 = '4' WHERE ItemNum = '200301'")
                               intOrderID = MakeOrder("100001")
                               ' The line is added in unit "4", the PL just set up.
                               Assert.True(ObjSettings.ObjSelOrder.ObjLines.AddItem("200301", 1, "4"))
                           End Sub)
        ' 4 x 58.32 = 233.28, compared to 2 decimal places.
        EditSelected(frm, intOrderID, Sub(ed) Assert.Equal(233.28, CDbl(ed.dgLines.Rows(RowOf(ed.dgLines, "200301")).Cells("Price").Value), 2))
        frm.Close()
    End Sub

    <Fact>
    Public Sub LeavingTheItemBoxAddsTheLineWithoutAskingForAnItemAgain()
        Dim intOrderID As Integer = 0
        Dim frm = OpenMain(Sub() intOrderID = MakeOrder("100001"))
        Dim lstSeen As New List(Of String)
        EditSelected(frm, intOrderID,
            Sub(ed)
                ' Quantity entry is off, so the quantity in the box goes with the item.
                ed.txtQty.Text = "2"
                ed.txtItemNo.Text = "200101"
                ' Raising Validated acts as leaving the box, the same as tabbing away from it.
                Raise(ed.txtItemNo, "OnValidated", EventArgs.Empty)
                Assert.Equal("200101/0/2", Lines(ed.dgLines))
            End Sub,
            Function(f)
                ' Every other form's title and text are collected. The empty list then proves that
                ' no dialog appeared.
                lstSeen.Add(f.Text & ": " & String.Join(" ", DialogWatcher.AllText(f)))
                Return Nothing
            End Function)
        Assert.Empty(lstSeen)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ItemSearchSetsTheKeyedQuantityOfALineInTheSellingUnit()
        Dim intOrderID As Integer = 0
        Dim frm = OpenMain(Sub() intOrderID = MakeOrder("100001", "200201:3"))
        EditSelected(frm, intOrderID,
            Sub(ed)
                ed.btnItemSearch.PerformClick()
                ' The search changed the existing line to 5 instead of adding a second line.
                Assert.Equal("200201/0/5", Lines(ed.dgLines))
            End Sub,
            Function(f)
                Dim fs = TryCast(f, FrmDEPItemSearch2)
                If fs Is Nothing Then Return Nothing
                Return Sub()
                           fs.txtItem.Text = "CRUNCHY POTATO"
                           fs.btnFind.PerformClick()
                           fs.dg.CurrentCell = fs.dg.Rows(0).Cells("Item")
                           ' The unit-0 line counts in the item's selling unit (CS, unit 2).
                           Assert.Equal("3-21", fs.txtU2Qty.Text)
                           fs.btn5.PerformClick()
                           fs.btnEnter.PerformClick()
                       End Sub
            End Function)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RetailInventoryOrderKeepsItsTypeAndIsReadyToExport()
        Dim frm = OpenMain()
        Dim intOrderID As Integer = 0
        Drive(Of frmDEPOrderEdit)(AddressOf frm.btnNew.PerformClick,
            Sub(ed)
                ' These editor methods return True when the box accepted the value.
                Assert.True(ed.UpdateCustBox("100002"))
                ed.cboOrderType.SelectedItem = "4-Retail Inventory"
                Assert.True(ed.UpdateItemBox("200102"))
                Assert.True(ed.UpdateQtyBox("2"))
                Assert.Equal("2", ed.lblPieceCnt.Text)
                ' A retail inventory order comes up with the export box checked.
                Assert.True(ed.chkExportOrder.Checked)
                intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                ed.btnExit.PerformClick()
            End Sub)
        Assert.Equal(4L, CLng(Scalar("select type from ORDERS where OrderID = " & intOrderID)))
        ' The stored status is 1 for this order, which was saved with the export box checked.
        Assert.Equal(1L, CLng(Scalar("select status from ORDERS where OrderID = " & intOrderID)))
        Assert.Equal("Retail Inventory", frm.dgOrders.Rows(RowOf(frm.dgOrders, intOrderID.ToString, "OrderID")).Cells("OrderType").Value)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PreBookReopensWithItsShipDate()
        Dim frm = OpenMain()
        Dim intOrderID As Integer = 0
        Dim dteShip As Date = Today.AddDays(10)
        Drive(Of frmDEPOrderEdit)(AddressOf frm.btnNew.PerformClick,
            Sub(ed)
                Assert.True(ed.UpdateCustBox("100003"))
                ed.cboOrderType.SelectedItem = "3-Pre-book"
                ed.dtpShipDate.Value = dteShip
                Assert.True(ed.UpdateItemBox("200101"))
                Assert.True(ed.UpdateQtyBox("1"))
                intOrderID = ObjSettings.ObjSelOrder.IntOrderID
                ed.btnExit.PerformClick()
            End Sub)
        ' The ship date is stored as MMddyy text.
        Assert.Equal(dteShip.ToString("MMddyy"), Scalar("select ShipDate from ORDERS where OrderID = " & intOrderID))
        EditSelected(frm, intOrderID,
            Sub(ed)
                Assert.Equal("3-Pre-book", ed.cboOrderType.Text)
                ' Only the date part is compared, since the picker's value can carry a time.
                Assert.Equal(dteShip, ed.dtpShipDate.Value.Date)
                Assert.DoesNotContain("Error", ed.lblMessage.Text)
            End Sub)
        frm.Close()
    End Sub

    ' Slips: with Qty Entry checked, Enter on an item of a label batch blanked its fixed 1 and added no
    ' line; after Labels, a plain order kept the quantity and unit boxes disabled.
    <Fact>
    Public Sub LabelBatchTakesAnItemWithQtyEntryChecked()
        Dim frm = OpenMain(Sub()
                               ' pBefore runs after OpenMain's settings, so these values override
                               ' them. Quantity entry is put back after the test.
                               ObjSettings.BlnAllowLabels = True
                               ObjSettings.BlnQtyEntry = True
                           End Sub)
        Drive(Of frmDEPOrderEdit)(AddressOf frm.btnNew.PerformClick,
            Sub(ed)
                Assert.True(ed.UpdateCustBox("100001"))
                ed.cboOrderType.SelectedItem = "2-Labels"
                ' Going from Labels back to a plain order must enable the quantity and unit boxes
                ' again.
                ed.cboOrderType.SelectedItem = "0-Order"
                Assert.True(ed.txtQty.Enabled)
                Assert.True(ed.cboUnit.Enabled)
                ed.cboOrderType.SelectedItem = "2-Labels"
                ed.txtItemNo.Text = "200101"
                Raise(ed.txtItemNo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                ' A label line takes unit 1 and quantity 1 even with Qty Entry checked.
                Assert.Equal("200101/1/1", Lines(ed.dgLines))
                ed.btnExit.PerformClick()
            End Sub)
        ObjSettings.BlnQtyEntry = False
        frm.Close()
    End Sub

    ' Slip: Yes to an inactive item's substitute added the inactive item, in the item box and in the item search.
    <Fact>
    Public Sub InactiveItemTakesItsSubstituteOnYes()
        Dim intOrderID As Integer = 0
        Dim frm = OpenMain(Sub()
                               ' Both items get a substitute: 200101 with status D and 200201 with
                               ' status I.
                               Scalar("UPDATE Items SET Status = 'D', SubItem = '200102' WHERE ItemNum = '200101'")
                               Scalar("UPDATE Items SET Status = 'I', SubItem = '200202' WHERE ItemNum = '200201'")
                               intOrderID = MakeOrder("100001")
                           End Sub)
        EditSelected(frm, intOrderID,
            Sub(ed)
                ed.txtItemNo.Text = "200101"
                Raise(ed.txtItemNo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                ed.btnItemSearch.PerformClick()
                ' The substitutes replace both inactive items: 200102 from the item box, and
                ' 200202 with quantity 2 from the search.
                Assert.Equal("200102/0/1,200202/0/2", Lines(ed.dgLines))
            End Sub,
            Function(f)
                Dim fs = TryCast(f, FrmDEPItemSearch2)
                ' Any form other than the search is treated as the substitute prompt and answered
                ' with its Yes button.
                If fs Is Nothing Then Return Sub() CType(f.Controls.Cast(Of Control).First(Function(c) c.Text = "Yes"), Button).PerformClick()
                Return Sub()
                           fs.txtItem.Text = "CRUNCHY POTATO"
                           fs.btnFind.PerformClick()
                           fs.dg.CurrentCell = fs.dg.Rows(0).Cells("Item")
                           fs.btn2.PerformClick()
                           fs.btnEnter.PerformClick()
                       End Sub
            End Function)
        frm.Close()
    End Sub

    <Fact>
    Public Sub CustomerNumberOutsideTheListStartsTheOrder()
        Dim frm = OpenMain()
        Drive(Of frmDEPOrderEdit)(AddressOf frm.btnNew.PerformClick,
            Sub(ed)
                ' Salesman 14's customer is not in salesman 12's list.
                Assert.Equal(-1, ed.cboCustomer.FindString("RIVERSIDE DELI"))
                ed.txtCustNo.Text = "100004"
                ' Validating the number loads the customer even though it is not in the list, and
                ' item entry opens for it.
                Raise(ed.txtCustNo, "OnValidated", EventArgs.Empty)
                Assert.True(ed.grpItemEntry.Enabled)
                Assert.StartsWith("RIVERSIDE DELI", ed.cboCustomer.Text)
                Assert.Equal("100004", ObjSettings.ObjSelOrder.StrCustNum)
            End Sub)
        frm.Close()
    End Sub
End Class
