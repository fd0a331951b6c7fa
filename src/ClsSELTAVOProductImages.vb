''' <summary>
''' Loads every item of the selected order's warehouse into DtItems, each row carrying its quantity
''' and unit on that order and the order customer's prices. ObjSettings.ObjSelOrder must be set
''' before LoadItemImages runs, since its order id, customer and warehouse drive the query.
''' </summary>
Public Class ClsSELTAVOProductImages
    Inherits ClsJSON
    Private mDTItems As DataTable

    ReadOnly Property DtItems As DataTable
        Get
            If mDTItems Is Nothing Then mDTItems = New DataTable
            Return mDTItems
        End Get
    End Property


    Public Function LoadItemImages() As Boolean
        Dim lstrSQL As String
        Dim dr As SQLite.SQLiteDataReader
        Try
            If Not mDTItems Is Nothing Then mDTItems = Nothing
            mDTItems = New DataTable

            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                sqlconn.Open()
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                ' Items not on the order get Qty 0, and a missing or zero line unit falls back to
                ' the item's StdSell unit.
                lstrSQL = "Select ifNull(L.Qty,0) as Qty,ifNull(case L.Unit when 0 then I.StdSell else L.Unit end,I.StdSell) as Unit"
                ' SSPrice takes the price column named by StdSell, e.g. StdSell 3 gives P.U3Price;
                ' other values or no price row give 0.
                lstrSQL &= ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0 end),0) as SSPrice"
                lstrSQL &= ", ifNull(P.U1Retail,0) as Retail"
                lstrSQL &= ",I.Whse,I.ItemNum,I.Item,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4"
                lstrSQL &= ",I.U4SS,I.QM4,I.UPC4,I.RtlPak,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand"
                lstrSQL &= ",I.PHNum"
                lstrSQL &= " from Items I"
                lstrSQL &= " left Join orderlines L on (L.OrderID = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & "  and L.ItemNum =I.ItemNum)"
                lstrSQL &= " left join price P on (P.CustNum = @CustNum and P.ItemNum = I.ItemNum)"
                lstrSQL &= " Where I.Whse = @Whse "

                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                sqlcomm.Parameters.AddWithValue("@CustNum", ObjSettings.ObjSelOrder.StrCustNum)
                sqlcomm.Parameters.AddWithValue("@Whse", ObjSettings.ObjSelOrder.StrWhse)
                dr = sqlcomm.ExecuteReader()
                mDTItems.Load(dr)
                AddToLog(" Loaded: " & mDTItems.Rows.Count, False)
                sqlcomm.Dispose() ' release command
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
