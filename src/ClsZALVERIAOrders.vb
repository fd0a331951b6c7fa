''' <summary>
''' Reads sales orders and their lines from a SQLite database, using the connection string in
''' ObjSettings, into DataTables handed back through ByRef parameters. Each loader replaces the
''' caller's table with a new one, opens its own connection, loads the query result and logs the row
''' count. Errors are caught, kept in StrError and logged, and the function returns a failure result
''' instead of throwing.
''' </summary>
Public Class ClsZALVERIAOrders
    Inherits ClsSQLDatabase

    Public Function LoadCustSOsDTFromDB(ByRef pdt As DataTable) As Boolean
        Try
            ' documentation reference: https://www.sqlitetutorial.net/sqlite-select/
            If pdt IsNot Nothing Then pdt = Nothing      ' make sure the table is cleared 
            ' The ByRef argument is reassigned, so the caller receives a new table object rather
            ' than its old table emptied.
            pdt = New DataTable

            Using connection As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                connection.Open()

                Dim command As SQLite.SQLiteCommand = connection.CreateCommand

                ' Display joins the order id and the customer with a hyphen, so order 1042 for
                ' customer X gives "1042-X"; the newest orders come first.
                Dim strSQL As String = "SELECT DISTINCT C.Customer, O.OrderId, cast(O.OrderId as string) || '-' || C.Customer as Display
 FROM Orders O
 JOIN Custs C on (C.Num = O.CustNum)
 ORDER BY O.OrderID desc "
                command.CommandText = strSQL
                Dim reader As SQLite.SQLiteDataReader = command.ExecuteReader
                Try

                    pdt.Load(reader)            ' load into a DataTable
                    AddToLog(" Orders Loaded: " & pdt.Rows.Count)

                Catch ex As Exception
                    Throw
                End Try

                command.Dispose()
                command = Nothing

            End Using

            Return True

        Catch ex As Exception
            StrError = ex.Message
            AddToLog(" *** : LoadCustomersDTFromDB " & StrError)
        End Try

        ' Returning Nothing from a Boolean function yields False, so callers see failure the same
        ' way as in LoadSOLsFromDB.
        Return Nothing
    End Function
    ' load the SO lines based on the passed SO
    Public Function LoadSOLsFromDB(ByRef pdt As DataTable, pintSO As Integer) As Boolean
        Try
            ' documentation reference: https://www.sqlitetutorial.net/sqlite-select/
            If pdt IsNot Nothing Then pdt = Nothing      ' make sure the table is cleared 
            pdt = New DataTable

            Using connection As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                connection.Open()

                Dim command As SQLite.SQLiteCommand = connection.CreateCommand

                ' Items must match the order's warehouse; the left join keeps lines with no
                ' customer price row, leaving the P columns null.
                Dim strSQL As String = "select I.ItemNum, I.Item, I.UM1, I.UM2, I.UM3, I.UM4, I.QM1, I.QM2, I.U1SS, I.U2SS, I.U3SS, I.U4SS
 , I.UPC1, i.UPC2, I.UPC3, I.UPC4, I.RtlPak, I.GuReturn, I.SubItem
 , P.SSU, P.U1Price, P.U2Price, p.U3Price, p.U4Price, p.U1Retail
 from orderlines L
 Join orders O on O.orderid = L.OrderID
join items I on I.ItemNum = L.ItemNum and I.Whse = O.Whse
 Left join price P on P.CustNum = O.custnum and P.ItemNum = I.ItemNum
  where L.orderid = @OrderID"
                strSQL &= " Order by L.LineNum "
                command.CommandText = strSQL
                ' The order number is bound as a parameter rather than concatenated into the SQL
                ' text.
                command.Parameters.AddWithValue("@OrderID", pintSO)
                Dim reader As SQLite.SQLiteDataReader = command.ExecuteReader
                Try

                    pdt.Load(reader)            ' load into a DataTable
                    AddToLog(" Orders Loaded: " & pdt.Rows.Count)

                Catch ex As Exception
                    Throw
                End Try

                command.Dispose()
                command = Nothing

            End Using

            Return True

        Catch ex As Exception
            StrError = ex.Message
            AddToLog(" *** : LoadSOLsFromDB " & StrError)
        End Try

        Return False
    End Function
End Class
