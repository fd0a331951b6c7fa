''' <summary>
''' Holds one customer record read from the SQLite CUSTS table, plus three report tables (voids,
''' purchase history and order-line history) keyed on that customer's number. LoadCustomer or
''' LoadCustomerSave fills a DataTable and then copies a row into the private string and number
''' fields through InternalFill, which falls back to defaults field by field. The report loaders
''' read StrNum, so they query the intended customer only after a customer load or after the caller
''' sets StrNum. Each loader first replaces its DataTable with a fresh one and opens its own
''' connection from ObjSettings.ObjDatabase.StrConn. It reports failure by returning False and
''' writing the message to StrError and the running text log.
''' </summary>
Public Class ClsSQLCustomer

    ''' <summary>
    ''' Last exception message captured by the methods below; nothing in this class clears it, so a
    ''' message from an earlier failure can remain after a later success.
    ''' </summary>
    Private mstrError As String = ""
    Public Property StrError() As String
        Get
            StrError = mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property

    ''' <summary>
    ''' Running text log; each AddToLog call appends one CRLF-terminated line, and ClearLog empties
    ''' it.
    ''' </summary>
    Private mstrLog As String = ""
    Public Property StrLog() As String
        Get
            StrLog = mstrLog
        End Get
        Set(value As String)
            mstrLog = value
        End Set
    End Property

    Public Function ClearLog() As Boolean
        Try
            mstrLog = ""
            ClearLog = True
        Catch ex As Exception
            mstrError = ex.Message
            ClearLog = False
        End Try
    End Function

    ''' <summary>
    ''' pstrMessage has no declared type, so it arrives as Object and is joined with &amp;, e.g.
    ''' AddToLog(" Loaded: " &amp; 3) appends " Loaded: 3" plus CRLF. A failure while appending goes
    ''' to mstrError rather than the log.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Starts each instance with a log holding only the creation line, and bumps the shared
    ''' instance counter kept in ObjSettings.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsSQLCustomer : New.")
            ObjSettings.intCustomerInstance += 1
        Catch ex As Exception
            AddToLog("***" + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the customer DataTable and drops the reference; the next read of Dt creates a new
    ''' empty table. If no table has been created yet, Dispose fails on Nothing and the message is
    ''' logged rather than raised.
    ''' </summary>
    Public Sub Cleanup()
        Try
            mdt.Dispose()
            mdt = Nothing
        Catch ex As Exception
            AddToLog("***" + ex.Message)
        End Try
    End Sub
    Private mdt As DataTable
    ''' <summary>
    ''' Created lazily so callers and IntCount never get Nothing; the setter lets a caller swap in
    ''' its own table, which the next customer load replaces.
    ''' </summary>
    Public Property Dt() As DataTable
        Get
            If mdt Is Nothing Then
                mdt = New DataTable
            End If
            Return mdt
        End Get
        Set(ByVal value As DataTable)
            mdt = value
        End Set
    End Property
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                Return Me.Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Replaces mdt with a new empty table instead of clearing it, so a table a caller took earlier
    ''' through Dt keeps its old rows and columns. Both customer loaders call it first so that Load
    ''' and LoadColumns start with no columns.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If mdt IsNot Nothing Then
                mdt = Nothing
            End If
            mdt = New DataTable
            ResetDT = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetDT = False
        End Try
    End Function
    ''' <summary>
    ''' Adds one column per comma-separated name, each with the default String type, e.g.
    ''' "Num,Customer" gives two columns. It must run on a freshly reset mdt, because a duplicate
    ''' name makes Columns.Add throw and leaves the columns added before it in place.
    ''' </summary>
    Private Function LoadColumns(pstrColumns As String) As Boolean
        Dim strArray() As String
        Dim i As Integer
        Try
            strArray = pstrColumns.Split(",")
            For i = 0 To strArray.Length - 1
                mdt.Columns.Add(strArray(i))
            Next
            LoadColumns = True
        Catch ex As Exception
            AddToLog(ex.Message)
            LoadColumns = False
        End Try
    End Function

    ''' <summary>
    ''' "000000" is the placeholder number, the same value InternalFill falls back to when Num can't
    ''' be read, and LoadDeviceHistoryOld treats it as no customer.
    ''' </summary>
    Private mstrNum As String = "000000"
    Public Property StrNum() As String
        Get
            StrNum = mstrNum
        End Get
        Set(value As String)
            mstrNum = value
        End Set
    End Property

    ''' <summary>
    ''' Same default that InternalFill restores when the Customer column is missing or can't be
    ''' converted.
    ''' </summary>
    Private mstrCustomer As String = "Not in File"
    Public Property StrCustomer() As String
        Get
            StrCustomer = mstrCustomer
        End Get
        Set(value As String)
            mstrCustomer = value
        End Set
    End Property

    Private mstrAddress As String = ""
    Public Property StrAddress() As String
        Get
            StrAddress = mstrAddress
        End Get
        Set(value As String)
            mstrAddress = value
        End Set
    End Property

    Private mstrCity As String = ""
    Public Property StrCity() As String
        Get
            StrCity = mstrCity
        End Get
        Set(value As String)
            mstrCity = value
        End Set
    End Property

    Private mstrState As String = ""
    Public Property StrState() As String
        Get
            StrState = mstrState
        End Get
        Set(value As String)
            mstrState = value
        End Set
    End Property

    Private mstrBranch As String = ""
    Public Property StrBranch() As String
        Get
            StrBranch = mstrBranch
        End Get
        Set(value As String)
            mstrBranch = value
        End Set
    End Property

    Private mstrSlsrep As String = ""
    Public Property StrSlsrep() As String
        Get
            StrSlsrep = mstrSlsrep
        End Get
        Set(value As String)
            mstrSlsrep = value
        End Set
    End Property

    ''' <summary>
    ''' True only after InternalFill has read all three of ARBalance, LastPayDate and LastPayAmt;
    ''' any one of them failing clears it.
    ''' </summary>
    Private mblnShowARData As Boolean = False
    Public Property BlnShowARData() As Boolean
        Get
            BlnShowARData = mblnShowARData
        End Get
        Set(value As Boolean)
            mblnShowARData = value
        End Set
    End Property
    Private msngARBalance As Single = 0.0
    Public Property SngARBalance() As Single
        Get
            SngARBalance = msngARBalance
        End Get
        Set(value As Single)
            msngARBalance = value
        End Set
    End Property
    ''' <summary>
    ''' Kept as text exactly as the row gives it; no date parsing is done.
    ''' </summary>
    Private mstrLastPayDate As String = ""
    Public Property StrLastPayDate() As String
        Get
            StrLastPayDate = mstrLastPayDate
        End Get
        Set(value As String)
            mstrLastPayDate = value
        End Set
    End Property
    Private msngLastPayAmt As Single = 0.0
    Public Property SngLastPayAmt() As Single
        Get
            SngLastPayAmt = msngLastPayAmt
        End Get
        Set(value As Single)
            msngLastPayAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a labelled multi-line dump of the fields for diagnostics. The inner Try keeps the
    ''' three AR lines separate, so a failure while formatting them still yields the earlier lines
    ''' with blank AR values. A failure in the outer block returns whatever text was built so far.
    ''' </summary>
    Public Function DebugPrint() As String
        Dim strTemp As String = ""
        Try
            strTemp = "Instances:     " & ObjSettings.intCustInstance & vbCrLf
            strTemp += "Num:          " + mstrNum + vbCrLf
            strTemp += "Customer:     " + mstrCustomer + vbCrLf
            strTemp += "Address:      " + mstrAddress + vbCrLf
            strTemp += "City:         " + mstrCity + vbCrLf
            strTemp += "State:        " + mstrState + vbCrLf
            strTemp += "Branch:       " + mstrBranch + vbCrLf
            strTemp += "Slsrep:       " + mstrSlsrep + vbCrLf
            Try
                strTemp += "ARBalance:    " + msngARBalance.ToString + vbCrLf
                strTemp += "LastPayDt:    " + mstrLastPayDate + vbCrLf
                strTemp += "LastPayAmt:   " + msngLastPayAmt.ToString + vbCrLf
            Catch ex As Exception
                strTemp += "ARBalance:    " + vbCrLf
                strTemp += "LastPayDt:    " + vbCrLf
                strTemp += "LastPayAmt:   " + vbCrLf
            End Try
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try
        Return strTemp
    End Function
    ''' <summary>
    ''' Loads every column of the CUSTS row whose Num equals the number zero-padded to six digits,
    ''' e.g. 42 becomes '000042', then copies that row into the fields.
    ''' </summary>
    Public Function LoadCustomer(pintCustNum As Integer) As Boolean
        Dim strSQL As String
        Dim myReader As SQLite.SQLiteDataReader
        Try
            ResetDT()                                                   'Resets mdt on new SQL datatable load
            Using objConn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                objConn.Open()
                Dim Cmd As SQLite.SQLiteCommand = objConn.CreateCommand
                ' The number is embedded as a quoted text literal, so a match depends on Num being
                ' stored as six-character text.
                strSQL = "Select * from CUSTS WHERE Num = '" + pintCustNum.ToString.PadLeft(6, "0") + "' "
                Cmd.CommandText = strSQL
                myReader = Cmd.ExecuteReader
                ' DataTable.Load builds the columns from the reader, so every CUSTS column,
                ' including the AR fields, reaches InternalFill.
                mdt.Load(myReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                ' A count other than one is only logged; with two or more matches, the first row
                ' is the one copied.
                If mdt.Rows.Count <> 1 Then
                    AddToLog(" problem with customer loading: " + pintCustNum.ToString)
                End If
                myReader = Nothing
                Cmd.Dispose()
            End Using                       'New Connection
            ' Runs after the connection is closed because mdt holds its own copy of the rows. With
            ' no matching row, Rows(0) throws, so the Catch returns False and the fields keep
            ' their previous values.
            LoadCustomer = InternalFill(mdt.Rows(0))
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadOrder " + mstrError)
            LoadCustomer = False
        End Try
    End Function
    ''' <summary>
    ''' Variant that reads only the seven basic columns and builds the table by hand. The AR columns
    ''' are not selected, so after any matching row InternalFill falls back on them: BlnShowARData
    ''' ends False and the AR values are zero or empty. It returns True even when no row matched.
    ''' </summary>
    Public Function LoadCustomerSave(pintCustNum As Integer) As Boolean
        Dim strSQL As String
        Dim myReader As SQLite.SQLiteDataReader
        Dim strColumns As String
        Try
            ResetDT()                                                   'Resets mdt on new SQL datatable load
            Using objConn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                objConn.Open()
                Dim Cmd As SQLite.SQLiteCommand = objConn.CreateCommand
                strColumns = "Num,Customer,Address,City,State,Branch,Slsrep"
                strSQL = "Select " + strColumns + " from CUSTS WHERE Num = '" + pintCustNum.ToString.PadLeft(6, "0") + "' "
                Cmd.CommandText = strSQL
                myReader = Cmd.ExecuteReader
                ' Columns are added after the reader opens but before any row is read, in the same
                ' order as the SELECT list, so index i means the same column in both.
                LoadColumns(strColumns)
                While myReader.Read
                    Dim dr As DataRow = mdt.NewRow
                    For i As Integer = 0 To strColumns.Split(",").Length - 1
                        ' Each cell is copied by name from the reader into the same position in
                        ' the new row; a name the reader doesn't return throws and ends the whole
                        ' load with False.
                        dr.Item(i) = myReader.Item(strColumns.Split(",")(i))
                    Next
                    ' The fields are refilled from each row in turn, so with several matches they
                    ' end up holding the last row, unlike LoadCustomer, which keeps the first.
                    InternalFill(dr)
                    mdt.Rows.Add(dr)
                End While
                AddToLog(" Loaded: " & mdt.Rows.Count)
                myReader = Nothing
                Cmd.Dispose()
                Cmd = Nothing
            End Using
            LoadCustomerSave = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadOrder " + mstrError)
            LoadCustomerSave = False
        End Try
    End Function
    ''' <summary>
    ''' Copies a row into the fields, each inside its own Try. A missing column, or a DBNull value
    ''' (which cannot convert to String or Single), resets just that field to its default while the
    ''' rest still load. The outer Try catches anything else, and LoadCustomerSave ignores its
    ''' result.
    ''' </summary>
    Private Function InternalFill(pdr As DataRow) As Boolean
        Try
            Try
                mstrNum = pdr.Item("Num")
            Catch ex As Exception
                mstrNum = "000000"
            End Try
            Try
                mstrCustomer = pdr.Item("Customer")
            Catch ex As Exception
                mstrCustomer = "Not in File"
            End Try
            Try
                mstrAddress = pdr.Item("Address")
            Catch ex As Exception
                mstrAddress = ""
            End Try
            Try
                mstrCity = pdr.Item("City")
            Catch ex As Exception
                mstrCity = ""
            End Try
            Try
                mstrState = pdr.Item("State")
            Catch ex As Exception
                mstrState = ""
            End Try
            Try
                mstrBranch = pdr.Item("Branch")
            Catch ex As Exception
                mstrBranch = ""
            End Try
            Try
                mstrSlsrep = pdr.Item("Slsrep")
            Catch ex As Exception
                mstrSlsrep = ""
            End Try
            ' Set True first and cleared by any of the three AR reads below, so it stays True only
            ' when all three succeed; e.g. a NULL LastPayDate alone turns it off while ARBalance
            ' still keeps its value.
            mblnShowARData = True
            Try
                msngARBalance = CSng(pdr.Item("ARBalance"))
            Catch ex As Exception
                mblnShowARData = False
                msngARBalance = 0
            End Try
            Try
                mstrLastPayDate = pdr.Item("LastPayDate")
            Catch ex As Exception
                mblnShowARData = False
                mstrLastPayDate = ""
            End Try
            Try
                msngLastPayAmt = CSng(pdr.Item("LastPayAmt"))
            Catch ex As Exception
                mblnShowARData = False
                msngLastPayAmt = 0
            End Try
            InternalFill = True
        Catch ex As Exception
            mstrError = ex.Message
            InternalFill = False
        End Try
    End Function
#Region "VOIDS REPORT"
    ''' <summary>
    ''' Voids rows whose StoreID matches StrNum; created lazily like Dt.
    ''' </summary>
    Private mdtVoids As DataTable
    Public Property DtVoids() As DataTable
        Get
            If mdtVoids Is Nothing Then
                mdtVoids = New DataTable
            End If
            Return mdtVoids
        End Get
        Set(ByVal value As DataTable)
            mdtVoids = value
        End Set
    End Property
    Public ReadOnly Property IntVoidsCount() As Integer
        Get
            Try
                Return Me.DtVoids.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same replace-not-clear behaviour as ResetDT, so a table taken earlier from DtVoids keeps its
    ''' old contents.
    ''' </summary>
    Private Function ResetDTVoids() As Boolean
        Try
            If mdtVoids IsNot Nothing Then
                mdtVoids = Nothing
            End If
            mdtVoids = New DataTable
            ResetDTVoids = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetDTVoids = False
        End Try
    End Function
    ''' <summary>
    ''' Needs StrNum set first, normally by a customer load, because it is bound as the StoreID
    ''' parameter. It returns True only when at least one row came back, so False means either no
    ''' rows or an error; the log gets a *** line only for an error.
    ''' </summary>
    Public Function LoadVoidsReport() As Boolean
        Dim strSQL As String
        Dim myReader As SQLite.SQLiteDataReader
        Try
            ResetDTVoids()
            Using objConn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                objConn.Open()
                Dim Cmd As SQLite.SQLiteCommand = objConn.CreateCommand
                strSQL = "Select * from Voids WHERE StoreID = @StoreID"
                Cmd.CommandText = strSQL
                Cmd.Parameters.AddWithValue("@StoreID", StrNum)
                myReader = Cmd.ExecuteReader
                mdtVoids.Load(myReader)
                AddToLog(" Loaded: " & mdtVoids.Rows.Count)
                Cmd.Dispose()
            End Using
            If mdtVoids.Rows.Count > 0 Then
                LoadVoidsReport = True
            Else
                LoadVoidsReport = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadVoids " + mstrError)
            LoadVoidsReport = False
        End Try
    End Function
#End Region
#Region "Customer History"
    ''' <summary>
    ''' CustHist rows for the current StrNum; created lazily like Dt.
    ''' </summary>
    Private mdtCustHist As DataTable
    Public Property DtCustHist() As DataTable
        Get
            If mdtCustHist Is Nothing Then
                mdtCustHist = New DataTable
            End If
            Return mdtCustHist
        End Get
        Set(ByVal value As DataTable)
            mdtCustHist = value
        End Set
    End Property
    Public ReadOnly Property IntCustHistCount() As Integer
        Get
            Try
                Return Me.DtCustHist.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    Private Function ResetDTCustHist() As Boolean
        Try
            If mdtCustHist IsNot Nothing Then
                mdtCustHist = Nothing
            End If
            mdtCustHist = New DataTable
            ResetDTCustHist = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetDTCustHist = False
        End Try
    End Function
    ''' <summary>
    ''' Selects a fixed column list from CustHist filtered by the bound CustNum parameter, so the
    ''' table's columns follow that list. The result follows the same rule as LoadVoidsReport: True
    ''' only when at least one row came back.
    ''' </summary>
    Public Function LoadCustomerHistory() As Boolean
        Dim strSQL As String
        Dim myReader As SQLite.SQLiteDataReader
        Try
            ResetDTCustHist()
            Using objConn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                objConn.Open()
                Dim Cmd As SQLite.SQLiteCommand = objConn.CreateCommand
                strSQL = "Select CustNum,Whse,CatNo,SCNo,PCNo,Brand,PHNo,ItemNo,Item,SSU,Unit,Sellable,YTDQty,TotInv,MinQty,MaxQty,AvgQty from CustHist WHERE CustNum = @CustNum "
                Cmd.CommandText = strSQL
                Cmd.Parameters.AddWithValue("@CustNum", StrNum)
                myReader = Cmd.ExecuteReader
                mdtCustHist.Load(myReader)
                AddToLog(" Loaded: " & mdtCustHist.Rows.Count)
                Cmd.Dispose()
            End Using
            If mdtCustHist.Rows.Count > 0 Then
                LoadCustomerHistory = True
            Else
                LoadCustomerHistory = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustomerHistory " + mstrError)
            LoadCustomerHistory = False
        End Try
    End Function
#End Region
#Region "Device History"
    ''' <summary>
    ''' Order-line history for the current StrNum; created lazily like Dt.
    ''' </summary>
    Private mdtDeviceHist As DataTable
    Public Property DtDeviceHist() As DataTable
        Get
            If mdtDeviceHist Is Nothing Then
                mdtDeviceHist = New DataTable
            End If
            Return mdtDeviceHist
        End Get
        Set(ByVal value As DataTable)
            mdtDeviceHist = value
        End Set
    End Property
    Public ReadOnly Property IntDeviceHistCount() As Integer
        Get
            Try
                Return Me.DtDeviceHist.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    Private Function ResetDTDeviceHist() As Boolean
        Try
            If mdtDeviceHist IsNot Nothing Then
                mdtDeviceHist = Nothing
            End If
            mdtDeviceHist = New DataTable
            ResetDTDeviceHist = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetDTDeviceHist = False
        End Try
    End Function
    ''' <summary>
    ''' Same as LoadColumns but fills mdtDeviceHist; LoadDeviceHistoryOld calls it. The names keep
    ''' their table prefixes, e.g. "O.CustNum" becomes a column literally named O.CustNum.
    ''' </summary>
    Private Function LoadDeviceHistColumns(pstrColumns As String) As Boolean
        Dim strArray() As String
        Dim i As Integer
        Try
            strArray = pstrColumns.Split(",")
            For i = 0 To strArray.Length - 1
                mdtDeviceHist.Columns.Add(strArray(i))
            Next
            LoadDeviceHistColumns = True
        Catch ex As Exception
            AddToLog(ex.Message)
            LoadDeviceHistColumns = False
        End Try
    End Function
    ''' <summary>
    ''' Joins each order line to its item and its order, and keeps lines from orders for the current
    ''' StrNum whose Status is 2; each line becomes one row. DataTable.Load takes the column names
    ''' from the reader rather than from strColumns.
    ''' </summary>
    Public Function LoadDeviceHistory() As Boolean
        Dim strSQL As String
        Dim myReader As SQLite.SQLiteDataReader
        Dim strColumns As String
        Try
            ResetDTDeviceHist()
            Using objConn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                objConn.Open()
                Dim Cmd As SQLite.SQLiteCommand = objConn.CreateCommand
                ' Here strColumns only feeds the SELECT text; no columns are added by hand.
                strColumns = "O.CustNum,O.Whse,I.CatNum,I.SCNum,I.PCNum,I.Brand,I.PHNum,L.ItemNum,I.Item,I.StdSell,L.Unit,L.Qty"
                strSQL = "Select " + strColumns + " from OrderLines L JOIN Items I on (I.itemNum = L.ItemNum) JOIN Orders O on (O.orderID = L.OrderID) WHERE O.CustNum = @CustNum and O.Status = 2 "
                Cmd.CommandText = strSQL
                Cmd.Parameters.AddWithValue("@CustNum", StrNum)
                myReader = Cmd.ExecuteReader
                mdtDeviceHist.Load(myReader)
                AddToLog(" Loaded: " & mdtDeviceHist.Rows.Count)
                Cmd.Dispose()
                Cmd = Nothing
            End Using
            If mdtDeviceHist.Rows.Count > 0 Then
                LoadDeviceHistory = True
            Else
                LoadDeviceHistory = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadDeviceHistory " + mstrError)
            LoadDeviceHistory = False
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as LoadDeviceHistory but fills the table by hand, and skips the query
    ''' when StrNum is the placeholder "000000" or empty. Either skip path sets StrNum to an empty
    ''' string, so later report loads on this object query with an empty number until StrNum is set
    ''' again.
    ''' </summary>
    Public Function LoadDeviceHistoryOld() As Boolean
        Dim strSQL As String
        Dim myReader As SQLite.SQLiteDataReader
        Dim strColumns As String
        Try
            ResetDTDeviceHist()
            If StrNum = "000000" Then
                StrNum = ""
            ElseIf StrNum = "" Then
                StrNum = ""
            Else
                Using objConn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                    objConn.Open()
                    Dim Cmd As SQLite.SQLiteCommand = objConn.CreateCommand
                    strColumns = "O.CustNum,O.Whse,I.CatNum,I.SCNum,I.PCNum,I.Brand,I.PHNum,L.ItemNum,I.Item,I.StdSell,L.Unit,L.Qty"
                    strSQL = "Select " + strColumns + " from OrderLines L JOIN Items I on (I.itemNum = L.ItemNum) JOIN Orders O on (O.orderID = L.OrderID) WHERE O.CustNum = @CustNum and O.Status = 2 "
                    Cmd.CommandText = strSQL
                    Cmd.Parameters.AddWithValue("@CustNum", StrNum)
                    myReader = Cmd.ExecuteReader
                    ' Column names come from strColumns with their prefixes, and values are copied
                    ' by ordinal, so the SELECT order and the column order must stay the same.
                    LoadDeviceHistColumns(strColumns)
                    While myReader.Read
                        Dim dr As DataRow = mdtDeviceHist.NewRow
                        For i As Integer = 0 To strColumns.Split(",").Length - 1
                            ' A cell that fails to copy is skipped without logging and stays
                            ' DBNull, and the row is still added.
                            Try
                                dr.Item(i) = myReader.Item(i)
                            Catch ex As Exception
                            End Try
                        Next
                        mdtDeviceHist.Rows.Add(dr)
                    End While
                    AddToLog(" Loaded: " & mdtDeviceHist.Rows.Count)
                    Cmd.Dispose()
                    Cmd = Nothing
                End Using
            End If
            ' When the query was skipped, the new table is empty, so this returns False.
            If mdtDeviceHist.Rows.Count > 0 Then
                LoadDeviceHistoryOld = True
            Else
                LoadDeviceHistoryOld = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadDeviceHistory " + mstrError)
            LoadDeviceHistoryOld = False
        End Try
    End Function
#End Region
End Class
