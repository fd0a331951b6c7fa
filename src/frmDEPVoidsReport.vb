' Lets the user build order lines from a grid of void items for the selected order's customer: a
' click on a row's Qty cell adds one, a double-click on it steps the count back down, and a click
' on its Unit cell moves the line to another sellable unit. Each change is written straight to
' ObjSettings.ObjSelOrder.ObjLines. After that, the parent order form frmParent is told to refresh
' its grid and prices. The grid's Qty and Unit cells hold the running counts, and mdicLineUnit
' records which unit each item's order line is in, so that updates and deletes reach the right
' line. The default unit is read from frmParent once in the Load handler, so frmParent must be set
' before the form loads, and errors go to lblMessage instead of propagating.
Imports DymoSDK.Implementations
Imports System.Speech.Synthesis
Imports System.Data.SQLite
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Public Class FrmDEPVoidsReport
    Public frmParent As frmDEPOrderEdit
    Public frmParent2 As DiaZALVERIAOrderHeader

    ''' <summary>
    ''' Source of the grid rows. It is created on load, its DtVoids table is loaded once and rebound
    ''' by every later LoadGrid call, and Cancel cleans it up and drops it.
    ''' </summary>
    Private mobjVoids As ClsDEPVoids

    ''' <summary>
    ''' Holds the parent combo index as text; for example, index 2 gives "2". It stays "0" until
    ''' Load runs, and it becomes "-1" if the parent combo has no selection.
    ''' </summary>
    Private mstrDefaultUnit As String = "0"
    ' The unit the Unit column moved each item's order line to; other lines are in the default unit.
    Private mdicLineUnit As New Dictionary(Of String, String)

    Private mstrError As String = ""
    Private mstrSearchData As String = ""
    ''' <summary>
    ''' Row to reselect and scroll back to after each quantity change, because rebinding the grid
    ''' can move the selection. A header click resets it to 0.
    ''' </summary>
    Private mintCurrrentRow As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmDEPVoidsReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            StrMessage(".")
            If mobjVoids Is Nothing Then mobjVoids = New ClsDEPVoids()
            lblCustomer.Text = ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer

            ' Captured once at load as the parent's unit combo index, as text. Every add uses it,
            ' and so do updates and deletes of lines the Unit column has not moved.
            mstrDefaultUnit = CStr(frmParent.cboUnit.SelectedIndex)

            LoadGrid()
            Me.Location = New Point(20, 20)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the cached voids table, which is loaded from mobjVoids only on the first
    ''' call, then sets column visibility and alignment. Returns False with mstrError set on failure
    ''' but shows nothing, and every caller ignores the result.
    ''' </summary>
    Private Function LoadGrid() As Boolean
        Try
            If (mobjVoids.DtVoids Is Nothing) Then mobjVoids.LoadVoids()
            dg.DataSource = mobjVoids.DtVoids
            dg.AutoResizeColumns()
            ' A missing column ends the visibility setup at that line without failing the load.
            ' The alignment lines below sit outside this guard, so a missing column there makes
            ' the whole function return False.
            Try
                With dg
                    .Columns("Qty").Visible = True
                    .Columns("Unit").Visible = True
                    .Columns("ItemNum").Visible = True
                    .Columns("Item").Visible = True
                    .Columns("SSPrice").Visible = True
                    .Columns("Retail").Visible = True

                    .Columns("Whse").Visible = False
                    .Columns("UM1").Visible = False
                    .Columns("UM2").Visible = False
                    .Columns("UM3").Visible = False
                    .Columns("UM4").Visible = False
                    .Columns("U1ss").Visible = False 'Sell flag
                    .Columns("U2ss").Visible = False 'Sell flag
                    .Columns("U3ss").Visible = False 'Sell flag
                    .Columns("U4ss").Visible = False 'Sell flag
                    .Columns("QM1").Visible = False  'Qty in Unit
                    .Columns("QM2").Visible = False  'Qty in Unit
                    .Columns("QM3").Visible = False  'Qty in Unit
                    .Columns("QM4").Visible = False  'Qty in Unit
                    .Columns("UPC1").Visible = False
                    .Columns("UPC2").Visible = False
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
            Catch ex As Exception

            End Try

            dg.Columns("Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns("Unit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dg.Columns("SSPrice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("Retail").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("SSUQOH").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dg.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Routes single clicks: Qty adds one to the row, Unit cycles its unit, and every other column
    ''' is ignored.
    ''' </summary>
    Private Sub Dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellClick
        If (e.ColumnIndex < 0) Then Exit Sub
        Dim strColl As String = ""
        Dim intView As Integer = 0
        strColl = dg.Columns(e.ColumnIndex).Name
        ' A header click, which sorts the grid, resets the remembered row to 0, because the old
        ' index no longer points at the same item.
        If e.RowIndex < 0 Then
            intView = dg.SortOrder
            mintCurrrentRow = 0
            Exit Sub
        End If
        Try
            If strColl.ToUpper() <> "QTY" And strColl.ToUpper() <> "UNIT" Then
                Exit Sub
            Else
                If e.RowIndex >= 0 Then
                    mintCurrrentRow = e.RowIndex
                    If strColl.ToUpper() = "QTY" Then
                        ' The result is not used, since PerformUpdateGridWithAdd1 already reports
                        ' its own errors in lblMessage.
                        If (PerformUpdateGridWithAdd1(e.RowIndex, e.ColumnIndex) = False) Then
                        End If
                    Else
                        PerformUpdateUnit(e.RowIndex, e.ColumnIndex)
                    End If
                End If
            End If
        Catch ex As Exception
            StrMessage("Could not open detail.")
        End Try
    End Sub
    ''' <summary>
    ''' Only Qty double-clicks are handled. The first click of a double-click also reaches
    ''' Dg_CellClick, which is why PerformUpdateGridWithSub1 steps down by two.
    ''' </summary>
    Private Sub Dg_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        If (e.ColumnIndex < 0) Then Exit Sub
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        Try
            If dg.Columns(e.ColumnIndex).Name.ToUpper() <> "QTY" Then
                Exit Sub
            Else
                If e.RowIndex >= 0 Then
                    PerformUpdateGridWithSub1(e.RowIndex, e.ColumnIndex)
                End If
            End If
        Catch ex As Exception
            StrMessage("Could not open detail.")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one to the row's Qty cell (empty counts as 0) and mirrors the new count into the order,
    ''' then colours the ItemNum cell against SSUQOH and reselects the remembered row.
    ''' </summary>
    Private Function PerformUpdateGridWithAdd1(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim intQty As Integer = 0
            Dim intNewQty As Integer = 0
            If dg.Item("Qty", pintRow).Value Is DBNull.Value Then
                intQty = 0
            Else
                intQty = dg.Item("Qty", pintRow).Value
            End If
            intNewQty = intQty + 1
            dg.Item("Qty", pintRow).Value = intNewQty
            ' The first unit for an item creates a new order line in the default unit. Later units
            ' replace the quantity on the line in whatever unit LineUnit reports, so 0→1 calls
            ' AddItem and 1→2 calls ReplaceQty.
            If intQty = 0 Then
                AddItemLine(dg.Item("ItemNum", pintRow).Value, mstrDefaultUnit, intNewQty)
            Else
                UpdateItemLine(dg.Item("ItemNum", pintRow).Value, LineUnit(dg.Item("ItemNum", pintRow).Value), intNewQty)
            End If
            dg.Update()
            ' Checks run in order and the first match wins. For example, SSUQOH 0 gives red on
            ' red, SSUQOH 5 with a new quantity of 5 gives red with a yellow selection, and SSUQOH
            ' 8 with a quantity of 2 gives yellow. Above 9 and above the quantity, the style is
            ' left as it was.
            If Val(dg.Item("SSUQOH", pintRow).Value) <= 0.0 Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Red
            ElseIf Val(dg.Item("SSUQOH", pintRow).Value) <= intNewQty Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Red
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
            ElseIf Val(dg.Item("SSUQOH", pintRow).Value) < 10 Then
                dg.Item("ItemNum", pintRow).Style.BackColor = Color.Yellow
                dg.Item("ItemNum", pintRow).Style.SelectionBackColor = Color.Yellow
            End If
            Try
                Dim objRow As DataGridViewRow
                ' If the remembered index equals RowCount, there is no such row, so selection
                ' falls back to the first row. Any other failure while reselecting is ignored.
                If mintCurrrentRow = dg.RowCount Then
                    objRow = dg.Rows(0)
                Else
                    objRow = dg.Rows(mintCurrrentRow)
                End If
                dg.CurrentCell = objRow.Cells(0)
                objRow.Selected = True
                dg.FirstDisplayedCell = objRow.Cells("Qty")
            Catch ex As Exception
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Subtracts two to offset the one that the click handler has just added. For example, with Qty
    ''' 3, the click makes it 4 and this makes it 2, a net change of -1.
    ''' </summary>
    Private Function PerformUpdateGridWithSub1(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim intQty As Integer = 0
            Dim intNewQty As Integer = 0
            If dg.Item("Qty", pintRow).Value Is DBNull.Value Then
                Throw New Exception("Quantity can be negative")
            Else
                intQty = dg.Item("Qty", pintRow).Value
            End If
            ' A count of 0 or 1 at this point (that is, 0 before the double-click) is refused, and
            ' the message is shown as an error without changing the grid or the order.
            If intQty <= 1 Then Throw New Exception("Quantity can be negative")
            intNewQty = intQty - 2
            dg.Item("Qty", pintRow).Value = intNewQty
            ' Reaching zero removes the order line in its current unit instead of storing a zero
            ' quantity. For example, Qty 1 becomes 2 on the click and 0 here.
            If (intNewQty = 0) Then
                DeleteItemLine(dg.Item("ItemNum", pintRow).Value, LineUnit(dg.Item("ItemNum", pintRow).Value))
            Else
                UpdateItemLine(dg.Item("ItemNum", pintRow).Value, LineUnit(dg.Item("ItemNum", pintRow).Value), intNewQty)
            End If

            dg.Update()
            Try
                Dim objRow As DataGridViewRow
                If mintCurrrentRow = dg.RowCount Then
                    objRow = dg.Rows(0)
                Else
                    objRow = dg.Rows(mintCurrrentRow)
                End If
                dg.CurrentCell = objRow.Cells(0)
                objRow.Selected = True
                dg.FirstDisplayedCell = objRow.Cells("Qty")
            Catch ex As Exception
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the row's order line to the next unit that the row allows selling in. The allowed
    ''' units come from the U1SS–U4SS flags, and the current unit falls back to StdSell when the
    ''' Unit cell is empty or 0.
    ''' </summary>
    Private Function PerformUpdateUnit(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Try
            Dim intQty As Integer = 0
            Dim intCurUnit As Integer = 0
            Dim strList As String = ""
            Dim arrItems As String()
            Dim intNewUnit As Integer = 0
            Dim intNext As Integer = 0

            If dg.Item("Unit", pintRow).Value Is DBNull.Value Then
                intCurUnit = 0
            Else
                intCurUnit = dg.Item("Unit", pintRow).Value
            End If
            If dg.Item("Qty", pintRow).Value Is DBNull.Value Then
                intQty = 0
            Else
                intQty = dg.Item("Qty", pintRow).Value
            End If
            ' A unit change needs an existing order line, so a row with no quantity is rejected
            ' before any flags are read.
            If intQty = 0 Then Throw New Exception("Set quantity before changing the unit")
            If intCurUnit = 0 Then intCurUnit = dg.Item("StdSell", pintRow).Value

            ' Builds a comma list of the unit numbers flagged "Y" in ascending order. For example,
            ' with flags Y, N, Y, Y the list is "1,3,4".
            If dg.Item("U1SS", pintRow).Value = "Y" Then  'it is possible to sell at this unit
                If strList.Trim().Length = 0 Then
                    strList = strList & "1"
                Else
                    strList = strList & ",1"
                End If
            End If
            If dg.Item("U2SS", pintRow).Value = "Y" Then  'it is possible to sell at this unit
                If strList.Trim().Length = 0 Then
                    strList = strList & "2"
                Else
                    strList = strList & ",2"
                End If
            End If
            If dg.Item("U3SS", pintRow).Value = "Y" Then  'it is possible to sell at this unit
                If strList.Trim().Length = 0 Then
                    strList = strList & "3"
                Else
                    strList = strList & ",3"
                End If
            End If
            If dg.Item("U4SS", pintRow).Value = "Y" Then  'it is possible to sell at this unit
                If strList.Trim().Length = 0 Then
                    strList = strList & "4"
                Else
                    strList = strList & ",4"
                End If
            End If
            ' With no flags set, the list is empty and splits into one blank entry, Val gives 0,
            ' and nothing changes. The same happens when the only sellable unit is the current
            ' one.
            arrItems = strList.Split(",")
            intNext = 0
            For j As Integer = 0 To arrItems.Length - 1
                Try
                    intNext = Val(arrItems(j).Trim())
                Catch ex As Exception
                End Try
                ' Takes the first listed unit that differs from the current unit. With "1,3,4",
                ' unit 1 becomes 3, while units 3 and 4 both become 1. Str gives " 3" for 3, which
                ' compares numerically here.
                If intNext > 0 And intNext <> Str(intCurUnit) Then
                    intNewUnit = Val(arrItems(j))
                    dg.Item("Unit", pintRow).Value = intNewUnit
                    UpdateItemUnit(dg.Item("ItemNum", pintRow).Value, intNewUnit, dg.Item("Qty", pintRow).Value)
                    dg.Update()
                    Exit For
                End If
            Next
            lblMessage.Text = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds a new order line, then rebinds this grid and refreshes the parent's grid and prices. If
    ''' AddItem fails, the order's StrError text becomes the displayed message and nothing is
    ''' refreshed.
    ''' </summary>
    Private Sub AddItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            If ObjSettings.ObjSelOrder.ObjLines.AddItem(pstrItemNo, CInt(pstrQty), pstrUnit) = False Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            LoadGrid()
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the quantity on the existing line in the given unit, then refreshes both this grid
    ''' and the parent, with the same error handling as AddItemLine.
    ''' </summary>
    Private Sub UpdateItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            If ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pstrItemNo, CInt(pstrQty), pstrUnit) = False Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            LoadGrid()
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Moves the line to the new unit and refreshes only the parent form. The grid's Unit cell was
    ''' already set by the caller, so no rebind is done here.
    ''' </summary>
    Private Sub UpdateItemUnit(ByVal pstrItemNo As String, ByVal pstrUnit As String, ByVal pstrQty As String)
        Try
            If ObjSettings.ObjSelOrder.ObjLines.UpdateUnit(pstrItemNo, CInt(pstrQty), pstrUnit) = False Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            ' This is recorded only after UpdateUnit succeeds, so that later quantity changes and
            ' deletes for this item target the moved line and not the default-unit one.
            mdicLineUnit(pstrItemNo) = pstrUnit
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' The unit of the item's order line: the one the Unit column gave it, else the default unit.
    ''' </summary>
    Private Function LineUnit(ByVal pstrItemNo As String) As String
        If mdicLineUnit.ContainsKey(pstrItemNo) Then Return mdicLineUnit(pstrItemNo)
        Return mstrDefaultUnit
    End Function
    ''' <summary>
    ''' Removes the order line in the given unit and forgets any unit it had been moved to, so the
    ''' next add for the item starts again in the default unit.
    ''' </summary>
    Private Sub DeleteItemLine(ByVal pstrItemNo As String, ByVal pstrUnit As String)
        Try
            If ObjSettings.ObjSelOrder.ObjLines.DeleteItem(pstrItemNo, pstrUnit) = False Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            mdicLineUnit.Remove(pstrItemNo)
            frmParent.RefreshGridNew()
            frmParent.UpdatePrices()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Function SaveSettings() As Boolean
        Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Releases the voids data before closing. If Cleanup throws, the form stays open and the error
    ''' is shown.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            mobjVoids.Cleanup()
            mobjVoids = Nothing
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' A pintColor above 0 shows the message in red with an "Error : " prefix; otherwise it is
    ''' shown in black. A blank message leaves the text as it was but still sets the colour.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        Dim clrMessage As Color = Color.Black
        If pintColor > 0 Then
            clrMessage = Color.Red
            If pstrMessage.Trim().Length > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim().Length > 0 Then lblMessage.Text = pstrMessage
        End If
        lblMessage.ForeColor = clrMessage
    End Sub
    ''' <summary>
    ''' Like StrMessage but also opens a message box, and it does nothing at all for a blank
    ''' message.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim().Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
        End If
    End Sub
    ''' <summary>
    ''' Subscribes to display changes only when BlnScreenRotate is on; otherwise it returns after
    ''' showing the status text.
    ''' </summary>
    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            If ObjSettings.BlnScreenRotate = False Then Exit Sub
            AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every display settings change once subscribed, and reports the orientation from
    ''' gobjSettings in lblMessage.
    ''' </summary>
    Private Sub DetectScreenRotation(ByVal sender As Object, ByVal e As EventArgs)
        Try
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation())
            Dim variable As Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

End Class
