' Builds a DataTable of items for the selected order's customer, with one extra column per past
' order entry date holding how much of each item the customer took on that day. Reading DtHistory
' stores two pairs of filter code and text, then LoadHistoryDates gathers the customer's distinct
' status 2 order dates, FilterItems turns the filter pairs into a SQL condition, and
' LoadHistoryOrders runs the item query and fills the date columns row by row. The dates string is
' shared between those last two steps, so it must be loaded first. Customer, order and warehouse
' come from the shared settings object, and failures surface through mstrError.
Imports System.Data.SQLite

Public Class ClsDEPDeviceHistory
    Private mstrError As String = ""
    Private mdtHistory As DataTable
    Private mstrHistoryDates As String
    ''' <summary>
    ''' Filter codes and texts from the last DtHistory read, consumed by FilterItems.
    ''' </summary>
    Private mintFilterBy As Integer = 0
    Private mstrFilterBy As String = ""
    Private mintFilterBy2 As Integer = 0
    Private mstrFilterBy2 As String = ""
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Empties and releases the table; when no table has been built yet, the resulting exception is
    ''' swallowed.
    ''' </summary>
    Public Sub CleanUp()
        Try
            mdtHistory.Clear()
            mdtHistory = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each read reruns the whole load with the given filters and returns a fresh table; a failed
    ''' load is raised as an exception carrying mstrError instead of returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property DtHistory(pintFilterBy As Integer, pstrFilterBy As String, pintFilterBy2 As Integer, pstrFilterBy2 As String) As DataTable
        Get
            If Not mdtHistory Is Nothing Then
                mdtHistory = New DataTable
            End If
            mintFilterBy = pintFilterBy
            mstrFilterBy = pstrFilterBy
            mintFilterBy2 = pintFilterBy2
            mstrFilterBy2 = pstrFilterBy2
            If LoadDataTable() = False Then Throw New Exception(mstrError)
            Return mdtHistory
        End Get
    End Property
    ''' <summary>
    ''' Leaves an empty table with no columns, so the next Load takes its schema from the query
    ''' alone.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If Not mdtHistory Is Nothing Then
                mdtHistory = Nothing
            End If
            mdtHistory = New DataTable
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function LoadDataTable() As Boolean
        Try
            ' Dates must be loaded before filtering because FilterItems ends by calling
            ' LoadHistoryOrders, which reads them to add the date columns.
            If LoadHistoryDates() = False Then Throw New Exception("Can't load history dates")
            If FilterItems() = False Then Throw New Exception("Can't filter items")
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Private Function FilterItems() As Boolean
        Dim strsearchval As String = ""
        Dim strfilter As String = ""
        Dim blnnomask As Boolean = False
        Try
            ' When the host folder setting starts with this prefix, the code columns are compared
            ' as numbers instead of as quoted text.
            If ObjSettings.StrHostCALRODORFolder.StartsWith("\WelvaZo") = True Then blnnomask = True

            ' Keeps only the text before the first colon, so a list entry like 12:Name searches
            ' for 12, and doubles single quotes so the value can sit inside a SQL literal.
            strsearchval = mstrFilterBy.Trim.Split(":")(0)
            strsearchval = strsearchval.Replace("'", "''")
            ' Codes 1 to 5 choose the column CatNum, SCNum, PCNum, PHNum or Brand; an empty search
            ' value adds nothing, and any other code leaves the filter empty.
            Select Case mintFilterBy
                Case 1 ' catnum
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            ' Val reads the leading number, so 0012 becomes 12 and text with no
                            ' leading digits becomes 0.
                            strfilter += "CatNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "CatNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 2 ' sc#
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "SCNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "SCNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 3 ' pc#
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "PCNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "PCNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 4 ' ph#
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "PHNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "PHNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 5 ' Brand
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "Brand = " & Val(strsearchval) & " "
                        Else
                            strfilter += "Brand = '" & strsearchval & "' "
                        End If
                    End If
                Case Else
                    strfilter = ""
            End Select

            ' The second pair follows the same rules and is joined with AND when the first pair
            ' produced a condition; an unknown second code adds nothing.
            strsearchval = mstrFilterBy2.Trim.Split(":")(0)
            strsearchval = strsearchval.Replace("'", "''")
            Select Case mintFilterBy2
                Case 1 ' catnum
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "CatNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "CatNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 2 ' sc#
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "SCNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "SCNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 3 ' pc#
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "PCNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "PCNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 4 ' ph#
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "PHNum = " & Val(strsearchval) & " "
                        Else
                            strfilter += "PHNum = '" & strsearchval & "' "
                        End If
                    End If
                Case 5 ' Brand
                    If strsearchval.Length > 0 Then
                        strsearchval = strsearchval.ToUpper
                        If strfilter.Trim().Length > 0 Then
                            strfilter += " AND "
                        End If
                        If blnnomask = True Then
                            strfilter += "Brand = " & Val(strsearchval) & " "
                        Else
                            strfilter += "Brand = '" & strsearchval & "' "
                        End If
                    End If
            End Select

            ' An empty filter makes LoadHistoryOrders list only items the customer has ordered
            ' before, while a non-empty one lists matching warehouse items.
            If LoadHistoryOrders(strfilter) = False Then Throw New Exception(mstrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Public Function LoadHistoryDates() As Boolean
        Try
            ' Cleared first so that a reload doesn't append to the previous customer's dates.
            mstrHistoryDates = ""
            Dim strsql As String

            Using conndb = New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conndb.Open()
                Dim cmdsql As SQLiteCommand = conndb.CreateCommand
                Dim drsql As SQLiteDataReader
                ' Only status 2 orders count, and newest-first ordering makes the date columns run
                ' from newest to oldest.
                strsql = "select distinct O.entrydt from orders O" &
                            " where O.CustNum =@CustNum and O.status =2 order by O.EntryDt desc"
                cmdsql.CommandText = strsql
                cmdsql.Parameters.AddWithValue("@CustNum", ObjSettings.ObjSelOrder.ObjCustomer.StrNum)
                drsql = cmdsql.ExecuteReader

                While drsql.Read
                    ' Builds a comma list of the dates; with no matching orders it stays empty and
                    ' no date columns are added later.
                    If mstrHistoryDates.Trim.Length = 0 Then
                        mstrHistoryDates = drsql.Item("EntryDt")
                    Else
                        mstrHistoryDates += "," & drsql.Item("EntryDt")
                    End If
                End While
                cmdsql.Dispose()
                cmdsql = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Public Function LoadHistoryOrders(pstrFilter As String) As Boolean
        Try
            ResetDT()
            Using conndb = New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conndb.Open()
                Dim cmdsql As SQLiteCommand = conndb.CreateCommand
                Dim strsql As String
                Dim drsql As SQLiteDataReader

                Dim strfields As String = "Qty,Unit,I.Whse,I.ItemNum,I.Item,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2," &
                                            "I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4,I.U4SS,I.QM4,I.UPC4,I.RtlPak,I.GuReturn," &
                                            "I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand,I.PHNum"
                ' Qty defaults to 0, and Unit falls back to StdSell when the order line is missing
                ' or has a unit of 0; these 32 columns sit at ordinals 0 to 31.
                Dim strfieldsorig As String = "ifNull(L.Qty,0) as Qty,ifNull(case L.Unit when 0 then I.StdSell else L.Unit end,I.StdSell) as Unit,I.Whse,I.ItemNum,I.Item,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2," &
                                            "I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4,I.U4SS,I.QM4,I.UPC4,I.RtlPak,I.GuReturn," &
                                            "I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand,I.PHNum"
                ' Splitting an empty string yields one empty entry, so the loop still runs once
                ' and the length check skips it.
                For intindex As Integer = 0 To mstrHistoryDates.Split(",").Length - 1
                    Dim strhistdate As String = ""
                    Try
                        strhistdate = mstrHistoryDates.Split(",")(intindex)
                    Catch exihist As Exception

                    End Try
                    If strhistdate.Trim.Length > 0 Then
                        strfields += ",[" & strhistdate & "]"
                        ' Each date adds a placeholder column of zeros named by the date, so with
                        ' two dates the table gains ordinals 32 and 33.
                        strfieldsorig += ",0 as [" & strhistdate & "]"
                    End If
                Next

                If pstrFilter.Trim.Length > 0 Then
                    ' With a filter, every warehouse item meeting it is listed, left joined to the
                    ' lines of the current order so that quantities and prices already entered
                    ' show up.
                    strsql = "Select " & strfieldsorig & " from Items I left Join orderlines L on (L.OrderID = @OrderID and L.ItemNum =I.ItemNum) Where I.Whse = @Whse "
                    strsql += " and " & pstrFilter
                    cmdsql.Parameters.AddWithValue("@OrderID", ObjSettings.ObjSelOrder.IntOrderID)
                    cmdsql.Parameters.AddWithValue("@Whse", ObjSettings.ObjSelOrder.StrWhse)
                Else
                    ' Without a filter the joined lines are the customer's past ones, so their
                    ' quantity would mislead; the literal 0 replaces it, and DISTINCT collapses
                    ' items that were ordered more than once.
                    strfieldsorig = strfieldsorig.Replace("ifNull(L.Qty,0)", "0")
                    strsql = "Select distinct " & strfieldsorig & " from OrderLines L join orders O on ( O.orderid = L.orderid and O.custnum = @CustNum and O.status =2) Join Items I on ( I.ItemNum= L.ItemNum ) Where I.Whse = @Whse "
                    cmdsql.Parameters.AddWithValue("@CustNum", ObjSettings.ObjSelOrder.ObjCustomer.StrNum)
                    cmdsql.Parameters.AddWithValue("@Whse", ObjSettings.ObjSelOrder.StrWhse)
                End If

                cmdsql.CommandText = strsql
                drsql = cmdsql.ExecuteReader
                ' Load creates the columns from the reader, and the date columns are then filled
                ' in place.
                mdtHistory.Load(drsql)
                For intindex As Integer = 0 To mstrHistoryDates.Split(",").Length - 1
                    Dim strhistdate As String = ""
                    Dim strhistdateval As String = ""
                    Try
                        strhistdate = mstrHistoryDates.Split(",")(intindex)
                        ' Rewrites the stored date as year-month-day with a two-digit month and
                        ' day to match EntryDt in the query below, taking the day as the second
                        ' slash-separated part; if the conversion fails, the empty catch leaves
                        ' this parameter text empty.
                        strhistdateval = CStr(Year(CDate(strhistdate))) & "-" & Month(CDate(strhistdate)).ToString.PadLeft(2, "0") & "-" & strhistdate.Split("/")(1).PadLeft(2, "0")
                    Catch exihist As Exception

                    End Try
                    ' With no history dates there is no date column to fill.
                    If strhistdate.Trim.Length = 0 Then Continue For
                    For Each drhist As DataRow In mdtHistory.Rows
                        strsql = "Select sum(Qty) from orderlines L join orders O on (O.orderID = L.orderid) where O.custnum =@CustNum and O.EntryDt = @EntryDt and O.status =2 and L.ItemNum =@ItemNum "
                        cmdsql.CommandText = strsql
                        ' The same command object is reused for every query, so its parameters are
                        ' cleared first; otherwise the earlier names would remain.
                        cmdsql.Parameters.Clear()
                        cmdsql.Parameters.AddWithValue("@CustNum", ObjSettings.ObjSelOrder.ObjCustomer.StrNum)
                        cmdsql.Parameters.AddWithValue("@EntryDt", strhistdateval)
                        cmdsql.Parameters.AddWithValue("@ItemNum", drhist.Item("ItemNum").ToString)
                        ' Ordinal 32 plus the date's position addresses that date's column; a sum
                        ' over no matching lines gives DBNull rather than 0.
                        drhist.Item(32 + intindex) = cmdsql.ExecuteScalar
                        strsql = "Select sum(Qty) from orderlines L join orders O on (O.orderID = L.orderid) where O.custnum =@CustNum and O.OrderID = @OrderID and L.ItemNum =@ItemNum "
                        cmdsql.CommandText = strsql
                        cmdsql.Parameters.Clear()
                        cmdsql.Parameters.AddWithValue("@CustNum", ObjSettings.ObjSelOrder.ObjCustomer.StrNum)
                        cmdsql.Parameters.AddWithValue("@OrderID", ObjSettings.ObjSelOrder.IntOrderID)
                        cmdsql.Parameters.AddWithValue("@ItemNum", drhist.Item("ItemNum").ToString)
                        ' Qty is overwritten with the total already on the current order,
                        ' recomputed once per date with the same result; when there are no dates,
                        ' Qty keeps its value from the main query.
                        drhist.Item(0) = cmdsql.ExecuteScalar

                    Next
                Next
                cmdsql.Dispose()
                cmdsql = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class
