''' <summary>
''' The customer's purchase history from the office files for the order's warehouse, with the
''' order's quantities per unit (U1Qty to U4Qty), filtered as on the order screen. A quantity keyed
''' under a unit adds, changes or removes the order's line in that unit.
''' </summary>
Public Class FrmDEPCustHistory2
    Inherits FrmDEPCustHistory

    Public Sub New()
        MyBase.New()
        Me.Name = "FrmDEPCustHistory2"
        Me.GroupBox2.Text = "Key a quantity under a unit to order it"
    End Sub

    Protected Overrides Function LoadHistory() As Boolean
        If mstrFilterBy.Length = 0 Then
            Return ObjSettings.ObjCustHistory.LoadHistoryV2(mstrSortBy, False)
        Else
            Return ObjSettings.ObjCustHistory.LoadHistoryV2(mintFilterBy, mstrFilterBy, mintFilterBy2, mstrFilterBy2, mstrSortBy, False)
        End If
    End Function

    ''' <summary>
    ''' The unit quantities U1Qty to U4Qty are keyed.
    ''' </summary>
    Protected Overrides Function IsQtyColumn(ByVal pstrColName As String) As Boolean
        Return UnitOfColumn(pstrColName) > 0
    End Function

    Protected Overrides Sub ShowColumns()
        For Each objCol As DataGridViewColumn In dg.Columns
            objCol.Visible = False
        Next
        For Each strCol As String In New String() {"ItemNum", "Item", "UM", "LastPurch", "MinQty", "MaxQty", "AvgQty", "Price", "Retail", "RtlPak",
                                                    "U1Qty", "U1Price", "U2Qty", "U2Price", "U3Qty", "U3Price", "U4Qty", "U4Price", "SSUQOH"}
            dg.Columns(strCol).Visible = True
        Next
    End Sub

    ''' <summary>
    ''' 1 to 4 for the columns U1Qty to U4Qty, 0 for any other.
    ''' </summary>
    Private Function UnitOfColumn(ByVal pstrColName As String) As Integer
        Select Case pstrColName.ToUpper
            Case "U1QTY" : Return 1
            Case "U2QTY" : Return 2
            Case "U3QTY" : Return 3
            Case "U4QTY" : Return 4
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' A unit the item is not sold in (its U1SS to U4SS flag is not "Y") takes no quantity.
    ''' </summary>
    Protected Overrides Function CanKeyCell(ByVal pintRow As Integer, ByVal pintCol As Integer) As Boolean
        Dim intUnit As Integer = UnitOfColumn(dg.Columns(pintCol).Name)
        If intUnit > 0 AndAlso (dg.Item("U" & intUnit & "SS", pintRow).Value & "") <> "Y" Then
            StrMessage("The item is not sold in unit " & intUnit & ".", 1)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The order line a quantity cell stands for: the row's item in the column's unit.
    ''' </summary>
    Protected Overrides Sub GetCellLine(ByVal pintRow As Integer, ByVal pintCol As Integer, ByRef pstrItemNo As String, ByRef pstrUnit As String)
        pstrItemNo = dg.Item("ItemNum", pintRow).Value
        pstrUnit = UnitOfColumn(dg.Columns(pintCol).Name).ToString
    End Sub

    ''' <summary>
    ''' Other rows of the item show the same unit quantity.
    ''' </summary>
    Protected Overrides Sub ShowQty(ByVal pstrItemNo As String, ByVal pintCol As Integer, ByVal pintQty As Integer)
        For Each objRow As DataGridViewRow In dg.Rows
            If objRow.Cells("ItemNum").Value = pstrItemNo Then objRow.Cells(pintCol).Value = pintQty
        Next
    End Sub

End Class
