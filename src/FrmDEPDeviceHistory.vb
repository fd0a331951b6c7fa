''' <summary>
''' Shows the selected customer's device history in a grid and lets the user build order lines from
''' it. Clicking a Qty cell adds one, double-clicking lowers it, clicking a Unit cell switches the
''' unit, and clicking a column header copies that column into Qty. Each grid change goes to the
''' selected order's line collection through AddItemLine, UpdateItemLine, UpdateItemUnit or
''' DeleteItemLine, and each of these then refreshes and reprices the owning order form.
''' ObjSettings.BlnOrdEntryV2 chooses that owner: frmParent2 when True, frmParent otherwise, so the
''' matching field must be set before the form loads. mdicLineUnit and LineUnit keep later quantity
''' changes and deletes aimed at the unit each line was given.
''' </summary>
Public Class FrmDEPDeviceHistory

    'Objects
    Public frmParent As frmDEPOrderEdit
    ''' <summary>
    ''' Owning order forms, and only one is used, chosen by ObjSettings.BlnOrdEntryV2. When that
    ''' flag is False, Load also reads the default unit and filter settings from frmParent.
    ''' </summary>
    Public frmParent2 As FrmZALVERIAOrderEdit
    ''' <summary>
    ''' Supplies the history table; Load creates it if it is still Nothing.
    ''' </summary>
    Dim mobjDeviceHistory As ClsDEPDeviceHistory

    'Variables
    Dim mstrDefaultUnit As String = "0"
    ''' <summary>
    ''' Filter passed to DtHistory together with mstrFilterBy; both keep 0 and empty in V2 order
    ''' entry, since only the classic parent supplies them.
    ''' </summary>
    Dim mintFilterBy As Integer = 0
    Dim mstrFilterBy As String = ""
    ''' <summary>
    ''' Last error text; every catch block here writes it, but it reaches the user only where the
    ''' catch also calls StrMessage or StrMessageBox.
    ''' </summary>
    Dim mstrError As String = ""
    ' The unit the Unit column moved each item's order line to; other lines are in the default unit.
    Dim mdicLineUnit As New Dictionary(Of String, String)

    Private Sub FrmDEPDeviceHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' Puts a placeholder into the message label and resets its color to black before
            ' loading.
            StrMessage(".")

            If mobjDeviceHistory Is Nothing Then
                mobjDeviceHistory = New ClsDEPDeviceHistory
            End If

            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer

            If ObjSettings.BlnOrdEntryV2 = False Then
                ' Stores the combo's selected index as text, e.g. index 2 becomes "2". This is the
                ' unit new lines get in AddItemLine and the fallback LineUnit returns; in V2 mode
                ' the initial "0" stays.
                mstrDefaultUnit = frmParent.cboUnit.SelectedIndex
                mintFilterBy = frmParent.mintFilterBy
                mstrFilterBy = frmParent.mstrFilterBy
            End If
            ' Runs after the filter fields are set, because LoadGrid passes them to DtHistory.
            LoadGrid()

            ' Places the form near the top-left corner of the screen on each load.
            Me.Location = New Point(20, 20)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function LoadGrid() As Boolean
        Try

            ' Binds the DataTable directly, so the handlers can cast DataSource back to DataTable
            ' and reach each row through DataBoundItem.
            dg.DataSource = mobjDeviceHistory.DtHistory(mintFilterBy, mstrFilterBy, 0, "")
            dg.AutoResizeColumns()

            Try
                ' Columns from index 8 on are treated as numeric: right aligned with thousands
                ' separators and no decimals, e.g. 12345 shows as 12,345. The inner Try keeps a
                ' failure here from skipping the column visibility setup below.
                For C As Integer = 8 To dg.ColumnCount - 1
                    dg.Columns(C).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dg.Columns(C).DefaultCellStyle.Format = "N0"
                Next C
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            ' These lookups need every named column in the table; a missing name throws, and the
            ' outer catch returns False with the grid bound but its columns only partly
            ' configured.
            With dg

                .Columns("Qty").Visible = True
                .Columns("Unit").Visible = True
                .Columns("ItemNum").Visible = True
                .Columns("Item").Visible = True
                .Columns("Whse").Visible = False
                .Columns("UM1").Visible = False
                .Columns("UM2").Visible = False
                .Columns("UM3").Visible = False
                .Columns("UM4").Visible = False
                .Columns("U1ss").Visible = False
                .Columns("U2ss").Visible = False
                .Columns("U3ss").Visible = False
                .Columns("U4ss").Visible = False
                .Columns("QM1").Visible = False
                .Columns("QM2").Visible = False
                .Columns("QM3").Visible = False
                .Columns("QM4").Visible = False
                .Columns("UPC1").Visible = True
                .Columns("UPC2").Visible = True
                .Columns("UPC3").Visible = False
                .Columns("UPC4").Visible = False
                .Columns("RtlPak").Visible = True
                .Columns("GuReturn").Visible = False
                .Columns("SubItem").Visible = False
                .Columns("Status").Visible = False
                .Columns("StdSell").Visible = False
                .Columns("SSUQOH").Visible = True
                .Columns("CatNum").Visible = False
                .Columns("SCNum").Visible = False
                .Columns("PCNum").Visible = False
                .Columns("Brand").Visible = False
                .Columns("PHNum").Visible = False

            End With

            dg.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("SSUQOH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Handlers take the clicked row's DataRow through the grid row, so a sorted grid still
            ' changes the item clicked.
            dg.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Sub Dg_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles dg.CellClick
        ' Only data cells count here; header clicks, with row index -1, are handled in
        ' Dg_CellContentClick.
        If e.ColumnIndex >= 0 Then
            If e.RowIndex >= 0 Then
                Try
                    Select Case dg.Columns(e.ColumnIndex).Name.ToUpper
                        Case "QTY", "UNIT"
                            If e.RowIndex >= 0 Then
                                If dg.Columns(e.ColumnIndex).Name.ToUpper = "QTY" Then
                                    ' A click on Qty adds one; a click on Unit switches the line
                                    ' to another sellable unit.
                                    PerformUpdateGridWithAdd1(e.RowIndex, e.ColumnIndex)
                                Else
                                    PerformUpdateUnit(e.RowIndex, e.ColumnIndex)
                                End If
                            End If

                        Case Else
                            ' DO NOTHING
                    End Select
                Catch ex As Exception
                    StrMessage("Could not open detail.")
                End Try
            End If

        End If

    End Sub

    Private Sub Dg_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles dg.CellDoubleClick
        If e.ColumnIndex >= 0 Then
            If e.RowIndex >= 0 Then
                Try
                    Select Case dg.Columns(e.ColumnIndex).Name.ToUpper
                        Case "QTY"
                            ' Only Qty reacts to a double-click, lowering the quantity through
                            ' PerformUpdateGridWithSub1.
                            If e.RowIndex >= 0 Then PerformUpdateGridWithSub1(e.RowIndex, e.ColumnIndex)
                        Case Else
                            ' DO NOTHING
                    End Select
                Catch ex As Exception
                    StrMessage("Could not open detail.")
                End Try
            End If
        End If
    End Sub

    Private Sub Dg_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
            Handles dg.CellContentClick
        If e.ColumnIndex >= 0 Then
            Try
                Dim strColName As String = dg.Columns(e.ColumnIndex).Name
                ' A negative row index means the header was clicked. The Qty, ItemNum and Item
                ' headers are ignored, and any other header offers to fill Qty from that column.
                If e.RowIndex < 0 Then
                    Select Case strColName.ToUpper
                        Case "QTY", "ITEMNUM", "ITEM"

                        Case Else
                            If MsgBox("Update Qty column with values in the '" & strColName & "' column?", _
                                MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                                If PerformUpdateGridWithColumn(strColName) Then
                                    StrMessage("Items and quantities updated.")
                                Else
                                    StrMessageBox("Problem loading grid.")
                                End If
                            End If

                    End Select

                End If
            Catch ex As Exception
                StrMessage("Could not open detail.")
            End Try

        End If
    End Sub

    Private Function PerformUpdateGridWithAdd1(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim objDT As DataTable = CType(dg.DataSource, DataTable)
            ' The grid column index is used as the DataTable column index below, which holds while
            ' the grid's columns are generated from the table in the same order.
            Dim objRow As DataRow = CType(dg.Rows(pintRow).DataBoundItem, DataRowView).Row
            Dim intQty As Integer = 0
            Dim intNewQty As Integer = 0

            If objRow.Item(pintCol) Is System.DBNull.Value Then
                intQty = 0
            Else
                intQty = CInt(objRow.Item(pintCol))
            End If
            intNewQty = intQty + 1
            objRow.Item(pintCol) = intNewQty
            ' A quantity going from 0 to 1 means the item is not on the order yet, so a new line
            ' is added in the default unit. Otherwise the existing line gets the new quantity, in
            ' the unit LineUnit remembers for the item.
            If intQty = 0 Then
                AddItemLine(objRow.Item("ItemNum"), mstrDefaultUnit, intNewQty)
            Else
                UpdateItemLine(objRow.Item("ItemNum"), LineUnit(objRow.Item("ItemNum")), intNewQty)
            End If

            ' Commits the row edit so the table holds no pending changes; rebinding the same table
            ' keeps the grid showing it.
            objDT.AcceptChanges()
            dg.DataSource = objDT

            ' Flags stock on the item number cell: SSUQOH below 0 turns it red, below 10 yellow.
            ' For example 5 is yellow and -2 red; 10 or more leaves the color as it was.
            If Val(dg.Item("SSUQOH", pintRow).Value) < 0 Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
            Else
                If Val(dg.Item("SSUQOH", pintRow).Value) < 10 Then
                    dg.Item("ItemNum", pintRow).Style.BackColor = Color.Yellow
                End If
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try

    End Function

    Private Function PerformUpdateGridWithSub1(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim objDT As DataTable = CType(dg.DataSource, DataTable)
            Dim objRow As DataRow = CType(dg.Rows(pintRow).DataBoundItem, DataRowView).Row
            Dim intQty As Integer = 0
            Dim intNewQty As Integer = 0
            ' An empty quantity, or one of 1 or less, throws before anything changes, so the row
            ' and the order line stay as they were.
            If objRow.Item(pintCol) Is System.DBNull.Value Then
                Throw New Exception("Quantity can be negative")
            Else
                intQty = objRow.Item(pintCol)
            End If
            If intQty <= 1 Then
                Throw New Exception("Quantity can be negative")
            End If
            intNewQty = intQty - 2
            objRow.Item(pintCol) = intNewQty
            ' Reaching 0 removes the order line in its remembered unit, and DeleteItemLine also
            ' drops that remembered unit. For example Qty 3 becomes 1 and is replaced, while Qty 2
            ' becomes 0 and is deleted.
            If intNewQty = 0 Then
                DeleteItemLine(objRow.Item("ItemNum"), LineUnit(objRow.Item("ItemNum")))
            Else
                UpdateItemLine(objRow.Item("ItemNum"), LineUnit(objRow.Item("ItemNum")), intNewQty)
            End If

            objDT.AcceptChanges()
            dg.DataSource = objDT

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try

    End Function

    Private Function PerformUpdateUnit(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim objDT As DataTable = CType(dg.DataSource, DataTable)
            Dim objRow As DataRow = CType(dg.Rows(pintRow).DataBoundItem, DataRowView).Row
            Dim intOldQty As Integer = 0
            Dim intQty As Integer = 0
            Dim intnewUnit As Integer = 0

            ' With pintCol on the Unit column, intOldQty receives the row's current unit number.
            If objRow.Item(pintCol) Is System.DBNull.Value Then
                intOldQty = 0
            Else
                intOldQty = CInt(objRow.Item(pintCol))
            End If
            If objRow.Item("Qty") Is System.DBNull.Value Then
                intQty = 0
            Else
                intQty = CInt(objRow.Item("Qty"))
            End If
            ' A unit can only be switched on an item already on the order, because UpdateItemUnit
            ' finds the line by item and quantity.
            If intQty = 0 Then
                Throw New Exception("Set quantity before changing the unit")
            End If
            ' An empty or zero unit falls back to the item's StdSell value as the current unit.
            If intOldQty = 0 Then
                intOldQty = CInt(objRow.Item("StdSell"))
            End If
            ' Builds a comma list of the units whose U1SS to U4SS flag is "Y", e.g. units 1 and 3
            ' flagged give "1,3".
            Dim strTmp As String = ""
            If objRow.Item("U1SS") = "Y" Then
                If strTmp.Trim.Length = 0 Then
                    strTmp &= "1"
                Else
                    strTmp &= ",1"
                End If
            End If
            If objRow.Item("U2SS") = "Y" Then
                If strTmp.Trim.Length = 0 Then
                    strTmp &= "2"
                Else
                    strTmp &= ",2"
                End If
            End If
            If objRow.Item("U3SS") = "Y" Then
                If strTmp.Trim.Length = 0 Then
                    strTmp &= "3"
                Else
                    strTmp &= ",3"
                End If
            End If
            If objRow.Item("U4SS") = "Y" Then
                If strTmp.Trim.Length = 0 Then
                    strTmp &= "4"
                Else
                    strTmp &= ",4"
                End If
            End If
            Dim aryTmp() As String = strTmp.Split(",")
            Dim intNewSSUnit As Integer = 0
            ' Picks the first flagged unit that differs from the current one. With "1,3", current
            ' 1 gives 3 and current 3 gives 1, so two flagged units toggle. With "1,2,3" and
            ' current 2 the result is 1. With no flags the list is one empty entry, Val gives 0
            ' and nothing changes.
            For I As Integer = 0 To aryTmp.Length - 1
                Try
                    intNewSSUnit = Val(aryTmp(I).Trim)
                Catch ex As Exception
                    ' do nothing
                End Try
                If intNewSSUnit > 0 And intNewSSUnit <> Str(intOldQty) Then
                    intnewUnit = Val(aryTmp(I))
                    objRow.Item(pintCol) = intnewUnit
                    ' Passes the row's Qty so the order line with that item and quantity is found;
                    ' UpdateItemUnit also records the new unit for LineUnit.
                    UpdateItemUnit(objRow.Item("ItemNum"), intnewUnit, objRow.Item("Qty"))
                    objDT.AcceptChanges()
                    dg.DataSource = objDT
                    Exit For
                End If
            Next I
            ' Clears the message label whenever the switch ends without an exception, whether or
            ' not a different unit was found.
            lblMessage.Text = ""
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies a column's positive values into Qty only where Qty is empty or 0, so existing
    ''' quantities are kept. Only the rows copied are sent to AddItemLine.
    ''' </summary>
    Private Function PerformUpdateGridWithColumn(ByVal pstrColName As String) As Boolean
        Try
            Dim objDT As DataTable = CType(dg.DataSource, DataTable)
            Dim intQty As Integer = 0
            For Each objRow As DataRow In objDT.Rows
                If objRow.Item(pstrColName) Is System.DBNull.Value Then
                Else
                    ' Appending "" turns a DBNull Qty into an empty string, which Val reads as 0,
                    ' so empty and zero quantities are both filled.
                    If Val(objRow.Item(pstrColName)) > 0 AndAlso Val(objRow.Item("Qty") & "") = 0 Then
                        objRow.Item("Qty") = objRow.Item(pstrColName)
                        intQty = objRow.Item("Qty")
                        ' Each copied row becomes a new order line in the default unit, with the
                        ' source value as its quantity, e.g. 4 in the chosen column gives Qty 4
                        ' and a line of 4.
                        AddItemLine(objRow.Item("ItemNum"), mstrDefaultUnit, intQty)
                    End If
                End If
            Next objRow

            objDT.AcceptChanges()
            dg.DataSource = objDT

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try

    End Function

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub AddItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            ' A False result from AddItem is turned into an exception carrying the collection's
            ' StrError, so the owner form is refreshed only after a successful add.
            If Not ObjSettings.ObjSelOrder.ObjLines.AddItem(
                pstrItemNo, CInt(pstrQty), pstrUnit) _
                Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            ' Refreshes and reprices whichever order form owns this one; only the parent field
            ' matching the flag is used.
            If ObjSettings.BlnOrdEntryV2 = True Then
                frmParent2.RefreshGridNew()
                frmParent2.UpdatePrices()
            Else
                frmParent.RefreshGridNew()
                frmParent.UpdatePrices()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub UpdateItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try

            ' Passes the new total quantity, not a difference, together with the unit the line is
            ' expected to have.
            If Not ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(
                   pstrItemNo, CInt(pstrQty), pstrUnit) _
               Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            If ObjSettings.BlnOrdEntryV2 = True Then
                frmParent2.RefreshGridNew()
                frmParent2.UpdatePrices()
            Else
                frmParent.RefreshGridNew()
                frmParent.UpdatePrices()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub UpdateItemUnit(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            ' The line with this item and quantity gets the new unit.
            If Not ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(
                pstrItemNo, CInt(pstrQty), pstrUnit) _
                Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            ' Recorded only after UpdateUnit succeeds, so LineUnit keeps the previous unit if the
            ' change fails.
            mdicLineUnit(pstrItemNo) = pstrUnit
            If ObjSettings.BlnOrdEntryV2 = True Then
                frmParent2.RefreshGridNew()
                frmParent2.UpdatePrices()
            Else
                frmParent.RefreshGridNew()
                frmParent.UpdatePrices()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' The unit of the item's order line: the one the Unit column gave it, else the default unit.
    ''' </summary>
    Private Function LineUnit(ByVal pstrItemNo As String) As String
        ' Items never switched through the Unit column, or whose line was deleted, use the default
        ' unit.
        If mdicLineUnit.ContainsKey(pstrItemNo) Then Return mdicLineUnit(pstrItemNo)
        Return mstrDefaultUnit
    End Function

    Private Sub DeleteItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String)
        Try
            If Not ObjSettings.ObjSelOrder.ObjLines.DeleteItem(
                pstrItemNo, pstrUnit) _
                Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            ' Forgets the unit, so a later add starts again in the default unit that AddItemLine
            ' uses.
            mdicLineUnit.Remove(pstrItemNo)
            If ObjSettings.BlnOrdEntryV2 = True Then
                frmParent2.RefreshGridNew()
                frmParent2.UpdatePrices()
            Else
                frmParent.RefreshGridNew()
                frmParent.UpdatePrices()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub AddItemLine2(ByVal pstrItemNo As String, ByVal pstrQty As String)
        Try

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub


    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)

        Dim fBlk As Color = Color.Black

        ' A positive pintColor marks an error, adding an "Error : " prefix and a red color. Blank
        ' text leaves the label text unchanged but still sets the color.
        If pintColor > 0 Then
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = pstrMessage
            End If
        End If
        lblMessage.ForeColor = If(pintColor > 0, Color.Red, fBlk)

    End Sub

    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)

        ' Blank messages show nothing. Otherwise the text goes to the label and to a message box
        ' titled with the app name and Error or Message.
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
        End If

    End Sub

    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            ' Subscribes to display changes only when screen rotation is enabled in settings.
            If ObjSettings.BlnScreenRotate = True Then
                AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub DetectScreenRotation(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' Reports the current orientation in the message label.
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation())

            Dim Bounds As Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try

    End Sub

    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' Local copy under the install folder, used only when opening the support document
            ' fails.
            Dim strPDFPath As String = ObjSettings.StrInstallPath & "DEPHelp\DEPDeviceHistory.pdf"
            ' Support document path, derived from gstrSupportPath by swapping the Start.pdf file
            ' name.
            Dim strPDFSupport As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-DeviceHistory.pdf")

            'First try to open the help documents online
            Try

                System.Diagnostics.Process.Start(strPDFSupport)
            Catch ex As Exception
                mstrError = ex.Message
                ' If the local file is missing, the thrown error goes to the outer catch, which
                ' shows it in red.
                If System.IO.File.Exists(strPDFPath) Then
                    System.Diagnostics.Process.Start(strPDFPath)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try

        Catch ex As Exception
            ' Puts the cursor back to the arrow before showing the error.
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

End Class
