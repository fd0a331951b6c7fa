' Keeps a grid of orders in a DataTable and changes order status in a SQLite database, reporting
' each outcome through a text log, an error string and the DisplayUIMessage event. The loader
' methods fill Dt from the COGrid, HOGrid or TOGrid views, replacing whatever table was there
' before. SendCurrentOrders and CreateFileForCurrentOrders then read the Selected and OrderID
' columns of that same table, so one of the loaders must run first. Each order is written through
' ClsSQLOrder into one RCV file, which is either sent through ObjSettings.ObjHostServer or left in
' the save folder. Single-order actions move rows through the status values 0, 1, 2, 3 and 9 that
' are set here.
Imports System.IO

Public Class ClsSQLOrders

    ''' <summary>
    ''' Holds the message of the last caught exception. Only SendLocalRCVFile clears it, so an old
    ''' message can remain after a later call succeeds.
    ''' </summary>
    Private mstrError As String = ""
    ''' <summary>
    ''' Holds the step notes written by the RCV file creators, which reset it at their start.
    ''' </summary>
    Private mstrMessage As String = ""
    ''' <summary>
    ''' Grows by one line per AddToLog call until ClearLog empties it.
    ''' </summary>
    Private mstrLog As String = ""

    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal value As String)
            mstrError = value
        End Set
    End Property

    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal value As String)
            mstrMessage = value
        End Set
    End Property

    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal value As String)
            mstrLog = value
        End Set
    End Property

    Public Function ClearLog() As Boolean
        Try
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Sub AddToLog(pstrMessage)
        Try
            ' Every entry ends with a newline, so StrLog reads as one entry per line.
            mstrLog += pstrMessage & vbNewLine
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the single-order actions and MoveLocalRCVFile with the same text they log. The
    ''' grid loaders log only and never raise it.
    ''' </summary>
    Public Event DisplayUIMessage(ByVal pstrMessage As String)


    ''' <summary>
    ''' Shared by all loaders and both file builders. It is replaced, not cleared, on each load, so
    ''' a caller holding the old table keeps the old rows.
    ''' </summary>
    Private mdt As DataTable
    Private mintCount As Integer = 0
    Private mstrProblemCount As String = ""
    Private mintProblemCount As Integer = 0

    Public Property Dt() As DataTable
        Get
            Return mdt
        End Get
        Set(ByVal value As DataTable)
            mdt = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the live row count of Dt. If Dt is Nothing, the exception is caught, StrError is set
    ''' and 0 is returned.
    ''' </summary>
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                Return Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Creates a new DataTable instead of clearing the old one, so the columns of the previous grid
    ''' do not carry over into the next load.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If mdt IsNot Nothing Then mdt = Nothing
            mdt = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one column per comma-separated name with no trimming, for example "SR,CustNum" gives
    ''' columns "SR" and "CustNum". Columns added by name alone are string columns, so every loaded
    ''' value is stored as text.
    ''' </summary>
    Private Function LoadColumns(pstrColumns As String) As Boolean
        Try
            Dim strArray() As String = pstrColumns.Split(",")
            For intCol As Integer = 0 To strArray.Length - 1
                mdt.Columns.Add(strArray(intCol))
            Next
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private mobjSelOrder As ClsSQLOrder

    Public Property ObjSelOrder() As ClsSQLOrder
        Get
            Return mobjSelOrder
        End Get
        Set(ByVal value As ClsSQLOrder)
            mobjSelOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Each new instance increments the shared instance counter in ObjSettings and starts with an
    ''' empty table and a new ClsSQLOrder as the selected order.
    ''' </summary>
    Public Sub New()
        ObjSettings.intOrdersInstance += 1

        If mdt Is Nothing Then
            mdt = New DataTable
        End If

        If mobjSelOrder Is Nothing Then
            mobjSelOrder = New ClsSQLOrder
        End If

    End Sub

    ''' <summary>
    ''' DataTable.Load takes the column names and types from the reader. Selected therefore keeps
    ''' whatever type SQLite reports, unlike the string columns that LoadCurrentOrdersSave builds.
    ''' </summary>
    Public Function LoadCurrentOrders() As Boolean
        Try
            ResetDT()
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    ' Rows are returned newest first because they are ordered by OrderID in
                    ' descending order.
                    strSQL = "Select Selected,SR,CustNum,Customer,OrderID,Created,Type,OrderType,LineCnt,QtyCnt from COGrid order by orderid desc "
                    .CommandText = strSQL
                    Dim SQLDR As SQLite.SQLiteDataReader = .ExecuteReader
                    mdt.Load(SQLDR)
                    AddToLog(" Loaded: " & mdt.Rows.Count)
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCurrentOrders " & mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds the same grid as LoadCurrentOrders, but defines the columns itself and copies each
    ''' field by name. Every cell ends up as text, so the Selected = "1" test in the senders
    ''' compares strings.
    ''' </summary>
    Public Function LoadCurrentOrdersSave() As Boolean
        Try

            ResetDT()

            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    Dim strColumns As String = "Selected,SR,CustNum,Customer,OrderID,Created,Type,OrderType,LineCnt,QtyCnt"
                    strSQL = "Select " & strColumns & " from COGrid order by orderid desc "
                    .CommandText = strSQL
                    Dim SQLDR As SQLite.SQLiteDataReader = .ExecuteReader

                    ' Columns are added after the reader has opened but before any row is read, so
                    ' each NewRow already has all ten slots.
                    LoadColumns(strColumns)

                    While SQLDR.Read
                        Dim dr As DataRow = mdt.NewRow

                        For intCol As Integer = 0 To strColumns.Split(",").Length - 1
                            ' The column list is split again for every cell. Position intCol both
                            ' picks the table slot and names the reader field, for example intCol
                            ' 4 gives "OrderID".
                            dr(intCol) = SQLDR(strColumns.Split(",")(intCol))
                        Next

                        mdt.Rows.Add(dr)

                    End While

                    AddToLog(" Loaded: " & mdt.Rows.Count)
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCurrentOrders " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets status 0 whatever the current status is, including orders already in history (2) or
    ''' deleted (9). The caller sees True whenever no exception occurs, whether or not a row
    ''' changed.
    ''' </summary>
    Public Function PlaceOnHold(pintOrderID As Integer) As Boolean
        Try
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    strSQL = "Update Orders Set status = 0 Where OrderID = @OrderID"
                    .CommandText = strSQL
                    .Parameters.AddWithValue("@OrderID", pintOrderID)
                    Dim intReturn As Integer = .ExecuteNonQuery
                    If intReturn = 1 Then
                        AddToLog("Order placed on hold and will not be sent: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage("Order placed on hold and will not be sent: " & pintOrderID.ToString)
                    Else
                        AddToLog("Order placed on hold and will not be sent: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage("Order placed on hold and will not be sent: " & pintOrderID.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : PlaceOnHold " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : PlaceOnHold " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The Status = 0 guard allows only held orders to move to 1. An order in any other state
    ''' leaves zero rows affected and takes the "not ready" branch, but the method still returns
    ''' True.
    ''' </summary>
    Public Function ReadyToSend(pintOrderID As Integer) As Boolean
        Try
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    strSQL = "Update Orders Set Status = 1 Where Status = 0 and OrderID = @OrderID"
                    .CommandText = strSQL
                    .Parameters.AddWithValue("@OrderID", pintOrderID)
                    Dim intReturn As Integer = .ExecuteNonQuery
                    If intReturn = 1 Then
                        AddToLog("Order ready to send: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage("Order ready to send: " & pintOrderID.ToString)
                    Else
                        AddToLog("Order is not ready to send: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage("Order is not ready to send: " & pintOrderID.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : ReadyToSend " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : ReadyToSend " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Allows only the move from status 1 to status 2. Held, template or deleted orders are left as
    ''' they are and reported as not moved.
    ''' </summary>
    Public Function MoveToHistory(pintOrderID As Integer) As Boolean
        Try
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    strSQL = "Update Orders Set Status = 2 Where Status = 1 and OrderID = @OrderID"
                    .CommandText = strSQL
                    .Parameters.AddWithValue("@OrderID", pintOrderID)
                    Dim intReturn As Integer = .ExecuteNonQuery
                    If intReturn = 1 Then
                        AddToLog("Order moved to history: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage("Order moved to history: " & pintOrderID.ToString)
                    Else
                        AddToLog("Order could not be moved: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage("Order could not be moved: " & pintOrderID.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : MoveToHistory " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : MoveToHistory " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks the order with status 9 instead of removing the row, so its lines in orderlines stay
    ''' in place.
    ''' </summary>
    Public Function DeleteOrder(pintOrderID As Integer) As Boolean
        Try
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    strSQL = "Update Orders Set status = 9 Where OrderID = @OrderID"
                    .CommandText = strSQL
                    .Parameters.AddWithValue("@OrderID", pintOrderID)
                    Dim intReturn As Integer = .ExecuteNonQuery
                    If intReturn = 1 Then
                        AddToLog(" Deleted Order: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage(" Deleted Order: " & pintOrderID.ToString)
                    Else
                        AddToLog(" Couldn't delete Order: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage(" Couldn't delete Order: " & pintOrderID.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DeleteOrder " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : DeleteOrder " & mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds the export RCV file from the rows marked Selected, sends it if at least one order
    ''' was written, and then sets the written orders to status 2. Per-order failures do not stop
    ''' the others. They are gathered and thrown at the end, so the method can return False after a
    ''' successful send. Example: orders 5 and 7 are selected and 7 fails to save. Then 7 is
    ''' unselected, the file holds only 5 and is sent, 5 goes to status 2, and the error lists 7.
    ''' </summary>
    Public Function SendCurrentOrders() As Boolean
        Dim strFail As String = ""
        Dim objOrder As ClsSQLOrder
        Dim strOrdersToSend As String = ""

        Try
            'create rcv file
            If CreateLocalRCVFile() = False Then Throw New Exception("Could not create local RCV file. " & mstrError)
            For intRow As Integer = 0 To mdt.Rows.Count - 1
                ' Compares as text, so it works with both the string columns of
                ' LoadCurrentOrdersSave and whatever type DataTable.Load gave the column.
                If mdt.Rows(intRow)("Selected").ToString = "1" Then
                    objOrder = New ClsSQLOrder
                    If objOrder.LoadOrder(mdt.Rows(intRow)("OrderID").ToString) Then
                        If objOrder.LoadLines Then
                            'Add to txt file
                            If objOrder.SaveToRCVFile(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename) = False Then
                                ' A failed order is unselected in the grid and left out of the ID
                                ' list, so it is neither marked as sent nor moved to history.
                                mdt.Rows(intRow)("Selected") = "0"
                                strFail += "***Error Order: " & mdt.Rows(intRow)("OrderID").ToString & " (" & objOrder.StrError & ")" & vbNewLine
                            ElseIf strOrdersToSend.Trim.Length = 0 Then
                                ' Builds a comma-separated ID list such as "5,12".
                                ' MoveLocalRCVFile splits this list into parameters.
                                strOrdersToSend = CStr(objOrder.IntOrderID)
                            Else
                                strOrdersToSend += "," & CStr(objOrder.IntOrderID)
                            End If
                        End If
                    Else
                        mdt.Rows(intRow)("Selected") = "0"
                        strFail += "***send order " & mdt.Rows(intRow)("OrderID").ToString & vbNewLine
                    End If
                    objOrder = Nothing
                End If
            Next
            'send file
            If strOrdersToSend.Trim.Length > 0 Then
                ' Nothing is sent when no order was written. The empty list then makes
                ' MoveLocalRCVFile return at once.
                If ObjSettings.ObjHostServer.SendLocalRCVFile = False Then Throw New Exception("Could not send file. " & ObjSettings.ObjHostServer.StrError)
            End If
            'move file to history
            If MoveLocalRCVFile(strOrdersToSend) = False Then Throw New Exception("Sent but could not save to history. " & mstrError)
            If strFail.Trim.Length > 0 Then
                Throw New Exception(strFail.Trim)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : SendCurrentOrders " & mstrError)
            ' Shows a modal error box on failure in addition to logging. Callers on a non-UI
            ' thread would still block on it.
            MsgBox(" *** : SendCurrentOrders " & mstrError, MsgBoxStyle.Critical, "CALRODOR Express - Failed to Send")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes any existing RCV file in the export folder and writes a zero-length one, creating
    ''' the folder if needed. Each step taken is added to StrMessage.
    ''' </summary>
    Public Function CreateLocalRCVFile() As Boolean
        Try

            mstrMessage = ""

            If Not Directory.Exists(ObjSettings.StrLocalExportPath) Then
                mstrMessage += "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
            End If

            If File.Exists(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename) Then
                mstrMessage += "File exists so delete it. "
                File.Delete(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename)
            End If

            Dim strContents As String = ""
            File.WriteAllText(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename, strContents)
            mstrMessage += "Create an empty file. "

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does the same as CreateLocalRCVFile, but in StrLocalSavePath. CreateFileForCurrentOrders
    ''' depends on it.
    ''' </summary>
    Public Function CreateAndSaveLocalRCVFile() As Boolean
        Try

            mstrMessage = ""

            If Not Directory.Exists(ObjSettings.StrLocalSavePath) Then
                mstrMessage += "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrLocalSavePath)
            End If

            If File.Exists(ObjSettings.StrLocalSavePath & gstrPathSep & ObjSettings.StrRCVFilename) Then
                mstrMessage += "File exists so delete it. "
                File.Delete(ObjSettings.StrLocalSavePath & gstrPathSep & ObjSettings.StrRCVFilename)
            End If

            Dim strContents As String = ""
            File.WriteAllText(ObjSettings.StrLocalSavePath & gstrPathSep & ObjSettings.StrRCVFilename, strContents)
            mstrMessage += "Create an empty file. "

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears StrMessage and StrError and passes the host server's own error text through as
    ''' StrError on failure.
    ''' </summary>
    Public Function SendLocalRCVFile() As Boolean
        Try
            mstrMessage = ""
            mstrError = ""


            If ObjSettings.ObjHostServer.SendLocalRCVFile = False Then Throw New Exception(ObjSettings.ObjHostServer.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets status 2 for the given IDs in one UPDATE. It only returns True early when the list is
    ''' empty, which lets SendCurrentOrders call it unconditionally.
    ''' </summary>
    Public Function MoveLocalRCVFile(pstrOrdersToSend As String) As Boolean
        Try
            If pstrOrdersToSend.Trim.Length = 0 Then Return True

            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand

                    ' Each ID becomes its own named parameter, so the list is never pasted into
                    ' the SQL. "12,15,20" gives @ID0, @ID1 and @ID2 bound to "12", "15" and "20".
                    Dim strIDs() As String = pstrOrdersToSend.Split(",")
                    Dim strParams As String = ""
                    For intID As Integer = 0 To strIDs.Length - 1
                        If intID > 0 Then strParams += ","
                        strParams += "@ID" & intID.ToString
                        .Parameters.AddWithValue("@ID" & intID.ToString, strIDs(intID).Trim)
                    Next

                    ' One ID uses "OrderID = @ID0" and several use "OrderID in (@ID0,@ID1,...)".
                    ' Both forms match only rows with status 0 or 1, so an order already at 2 or
                    ' above is not counted again.
                    If CShort(pstrOrdersToSend.Split(",").Length) = 1 Then
                        strSQL = "Update Orders Set Status = 2 Where OrderID = " & strParams & " and status <= 1 " 'Need to check for existing status to prevent double send it
                    Else
                        strSQL = "Update Orders Set Status = 2 Where OrderID in (" & strParams & ") and status <= 1 "
                    End If

                    .CommandText = strSQL
                    Dim intReturn As Integer = .ExecuteNonQuery
                    ' The count of moved rows can be lower than the number of IDs when some were
                    ' already past status 1. Only a count of zero is reported as a failure, and
                    ' the method still returns True.
                    If intReturn > 0 Then
                        AddToLog("Orders moved to history: " & intReturn.ToString)
                        RaiseEvent DisplayUIMessage("Orders moved to history: " & intReturn.ToString)
                    Else
                        AddToLog("Orders could not be moved: " & intReturn.ToString)
                        RaiseEvent DisplayUIMessage("Order could not be moved: " & intReturn.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : MoveLocalRCVFile " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : MoveLocalRCVFile " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the same RCV file as SendCurrentOrders, in the save folder, but neither sends it nor
    ''' changes any order's status. Failed orders are still unselected in the grid and make the
    ''' method return False.
    ''' </summary>
    Public Function CreateFileForCurrentOrders() As Boolean

        Dim strFail As String = ""
        Dim objOrder As ClsSQLOrder
        Dim strOrdersToSend As String = ""

        Try
            'create rcv file
            If CreateAndSaveLocalRCVFile() = False Then Throw New Exception("Could not create local RCV file. " & mstrError)
            For intRow As Integer = 0 To mdt.Rows.Count - 1
                If mdt.Rows(intRow)("Selected").ToString = "1" Then
                    objOrder = New ClsSQLOrder
                    If objOrder.LoadOrder(mdt.Rows(intRow)("OrderID").ToString) Then
                        If objOrder.LoadLines Then
                            'Add to txt file
                            If objOrder.SaveToRCVFile(ObjSettings.StrLocalSavePath & gstrPathSep & ObjSettings.StrRCVFilename) = False Then
                                mdt.Rows(intRow)("Selected") = "0"
                                strFail += "***Error Order: " & mdt.Rows(intRow)("OrderID").ToString & " (" & objOrder.StrError & ")" & vbNewLine
                            ElseIf strOrdersToSend.Trim.Length = 0 Then
                                strOrdersToSend = CStr(objOrder.IntOrderID)
                            Else
                                strOrdersToSend += "," & CStr(objOrder.IntOrderID)
                            End If
                        End If
                    Else
                        mdt.Rows(intRow)("Selected") = "0"
                        strFail += "***send order " & mdt.Rows(intRow)("OrderID").ToString & vbNewLine
                    End If
                    objOrder = Nothing
                End If
            Next

            If strFail.Trim.Length > 0 Then
                Throw New Exception(strFail.Trim)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : CreateFileForCurrentOrders " & mstrError)
            MsgBox(" *** : CreateFileForCurrentOrders " & mstrError, MsgBoxStyle.Critical, "CALRODOR Express - Failed to Create")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The history grid has no Selected or OrderType column, so Dt holds eight columns after this load.
    ''' </summary>
    Public Function CreateHOGrid() As Boolean
        ' Reads the history view into eight string columns, newest OrderID first, through the same
        ' name-by-name copy as LoadCurrentOrdersSave.
        Try
            ResetDT()
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    Dim strColumns As String = "SR,CustNum,Customer,OrderID,Created,Type,LineCnt,QtyCnt"
                    strSQL = "Select " & strColumns & " from HOGrid order by orderid desc "
                    .CommandText = strSQL
                    Dim SQLDR As SQLite.SQLiteDataReader = .ExecuteReader

                    LoadColumns(strColumns)

                    While SQLDR.Read

                        Dim dr As DataRow = mdt.NewRow

                        For intCol As Integer = 0 To strColumns.Split(",").Length - 1
                            dr(intCol) = SQLDR(strColumns.Split(",")(intCol))
                        Next
                        mdt.Rows.Add(dr)
                    End While
                    AddToLog(" Loaded: " & mdt.Rows.Count)
                    .Dispose()
                End With
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ' The log text uses the LoadHistoryOrders label, so search the log for that name, not
            ' CreateHOGrid.
            AddToLog(" *** : LoadHistoryOrders " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a copy of the order header with status 0 and type 0, so the copy shows up as a held
    ''' order, then copies its lines under the new ID. CreateDt is copied from the original, not
    ''' reset.
    ''' </summary>
    Public Function CopyOrder(pintOrderID As Integer) As Boolean
        Try
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    ' The column name total is written in quotes inside the insert column list,
                    ' where SQLite reads it as the column named total.
                    strSQL = "insert into orders (Whse, Slsrep,CustNum,ShipTo,Message,CreateDt,Route,PONum,Source,DefaultCR,ShipDate,status,type,'total') "
                    strSQL += " select Whse,Slsrep,CustNum,ShipTo,Message,CreateDt,Route,PONum,Source,DefaultCR,ShipDate,0,0,total from orders where orderid = @OrderID"
                    .CommandText = strSQL
                    .Parameters.AddWithValue("@OrderID", pintOrderID)

                    Dim intReturn As Integer = .ExecuteNonQuery
                    If intReturn = 1 Then
                        strSQL = "insert into orderlines (orderid, linenum, itemnum, filler, qty, sign, unit, zeros, price, blank, price2, cr ) "
                        ' The new lines take the highest OrderID in orders, so this relies on the
                        ' header inserted just before having the largest ID. The @OrderID
                        ' parameter added earlier is still bound and now selects the source lines.
                        ' ifnull turns a null cr into an empty string.
                        strSQL += " select (select max(OrderID) from orders), linenum, itemnum, filler, qty, sign, unit, zeros, price, blank, price2, ifnull(cr,'') from orderlines where orderid = @OrderID"
                        .CommandText = strSQL
                        intReturn = .ExecuteNonQuery
                        ' Zero copied lines is reported as a failure even when the source order
                        ' simply had no lines, because the header copy has already been committed.
                        If intReturn >= 1 Then
                            AddToLog(" Copied Order: " & pintOrderID.ToString)
                            RaiseEvent DisplayUIMessage(" Copied Order: " & pintOrderID.ToString)
                        Else
                            AddToLog(" Couldn't Copy Order lines: " & pintOrderID.ToString)
                            RaiseEvent DisplayUIMessage(" Couldn't Copy Order lines: " & pintOrderID.ToString)
                        End If
                    Else
                        AddToLog(" Couldn't Copy Order: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage(" Couldn't Copy Order: " & pintOrderID.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : CopyOrder " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : CopyOrder " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The template grid uses the same eight columns as the history grid.
    ''' </summary>
    Public Function CreateTOGrid() As Boolean
        ' Reads the template view, newest first, into the same eight string columns that
        ' CreateHOGrid uses.
        Try
            ResetDT()
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    Dim strColumns As String = "SR,CustNum,Customer,OrderID,Created,Type,LineCnt,QtyCnt"
                    strSQL = "Select " & strColumns & " from TOGrid order by orderid desc "
                    .CommandText = strSQL
                    Dim SQLDR As SQLite.SQLiteDataReader = .ExecuteReader

                    LoadColumns(strColumns)

                    While SQLDR.Read

                        Dim dr As DataRow = mdt.NewRow

                        For intCol As Integer = 0 To strColumns.Split(",").Length - 1
                            dr(intCol) = SQLDR(strColumns.Split(",")(intCol))
                        Next
                        mdt.Rows.Add(dr)
                    End While
                    AddToLog(" Loaded: " & mdt.Rows.Count)
                    .Dispose()
                End With
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadTemplateOrders " & mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Copies an order the same way as CopyOrder, but sets status 3 and keeps the original type.
    ''' Because status 3 is neither 0 nor 1, the copy cannot be made ready by ReadyToSend or moved
    ''' to history by MoveLocalRCVFile.
    ''' </summary>
    Public Function CopyOrderAsTemplate(pintOrderID As Integer) As Boolean
        Try
            Dim strSQL As String
            Using dbSQLite As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                dbSQLite.Open()
                With dbSQLite.CreateCommand
                    strSQL = "insert into orders (Whse, Slsrep,CustNum,ShipTo,Message,CreateDt,Route,PONum,Source,DefaultCR,ShipDate,status,type,'total') "
                    strSQL += " select Whse,Slsrep,CustNum,ShipTo,Message,CreateDt,Route,PONum,Source,DefaultCR,ShipDate,3,type,total from orders where orderid = @OrderID"
                    .CommandText = strSQL
                    .Parameters.AddWithValue("@OrderID", pintOrderID)

                    Dim intReturn As Integer = .ExecuteNonQuery
                    If intReturn = 1 Then
                        strSQL = "insert into orderlines (orderid, linenum, itemnum, filler, qty, sign, unit, zeros, price, blank, price2, cr ) "
                        strSQL += " select (select max(OrderID) from orders), linenum, itemnum, filler, qty, sign, unit, zeros, price, blank, price2, ifnull(cr,'') from orderlines where orderid = @OrderID"
                        .CommandText = strSQL
                        intReturn = .ExecuteNonQuery
                        If intReturn >= 1 Then
                            AddToLog(" Copied Order To Template: " & pintOrderID.ToString)
                            ' The UI message leaves out "To Template", so only the log shows which
                            ' copy action ran.
                            RaiseEvent DisplayUIMessage(" Copied Order: " & pintOrderID.ToString)
                        Else
                            AddToLog(" Couldn't Copy Order lines To Template: " & pintOrderID.ToString)
                            RaiseEvent DisplayUIMessage(" Couldn't Copy Order lines: " & pintOrderID.ToString)
                        End If
                    Else
                        AddToLog(" Couldn't Copy Order To Template: " & pintOrderID.ToString)
                        RaiseEvent DisplayUIMessage(" Couldn't Copy Order: " & pintOrderID.ToString)
                    End If
                    .Dispose()
                End With
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : CopyOrderAsTemplate " & mstrError)
            RaiseEvent DisplayUIMessage(" *** : CopyOrderAsTemplate " & mstrError)
            Return False
        End Try
    End Function


End Class
