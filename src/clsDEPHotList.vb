' Wraps hot-list work in one object. Three pass-through calls let the shared database object clear
' the hot-list table, import hot lists from a file and count them. LoadHotLists and
' LoadHotListItems query SQLite directly into two DataTables exposed as properties. Each public
' operation returns True or False and leaves the failure reason in StrError, while progress lines
' build up in StrLog until ClearLog runs. LoadHotListItems reads the order selected in the shared
' settings, so that order must be set before the call.
Imports System.Data.SQLite

Public Class ClsDEPHotList
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Private mstrLog As String = ""
    ''' <summary>
    ''' Field initializers run when the instance is built, so LoadHotListFromFile uses the path in
    ''' effect at that moment, not any later setting.
    ''' </summary>
    Private mstrHLPathFile As String = ObjSettings.StrDOHotListPathFile
    Public Property StrError As String
        Get
            StrError = mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property
    Public Property StrMessage As String
        Get
            StrMessage = mstrMessage
        End Get
        Set(value As String)
            mstrMessage = value
        End Set
    End Property
    Public Property StrLog As String
        Get
            StrLog = (mstrLog)
        End Get
        Set(value As String)
            mstrLog = value
        End Set
    End Property
    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Each entry ends with a carriage return and line feed, so StrLog reads as one line per call,
    ''' e.g. "clsDEPHotList : New." then "clsDEPHotList : Cleanup".
    ''' </summary>
    Private Sub AddToLog(pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' The log is emptied before the first entry, and the shared instance counter in the settings
    ''' goes up once per construction.
    ''' </summary>
    Sub New()
        Try
            ClearLog()
            AddToLog("clsDEPHotList : New.")
            ObjSettings.intHotListInstance += 1
        Catch ex As Exception
            AddToLog("***" + ex.Message)
        End Try
    End Sub
    Public Sub Cleanup()
        Try
            AddToLog("clsDEPHotList : Cleanup")
        Catch ex As Exception
            AddToLog("***" + ex.Message)
        End Try
    End Sub

    Public Function ClearHotListTable() As Boolean
        Try
            ' Turning a False result into an exception sends the database object's own error text
            ' through the single Catch, which copies it to StrError and returns False; the next
            ' two functions use the same shape.
            If Not ObjSettings.ObjDatabase.ClearHotList Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            ClearHotListTable = True
        Catch ex As Exception
            mstrError = ex.Message
            ClearHotListTable = False
        End Try
    End Function
    Public Function LoadHotListFromFile() As Boolean
        Try
            If Not ObjSettings.ObjDatabase.LoadHotListFromFile(mstrHLPathFile) Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            LoadHotListFromFile = True
        Catch ex As Exception
            mstrError = ex.Message
            LoadHotListFromFile = False
        End Try
    End Function
    Public Function LoadHotListCountFromDB() As Boolean
        Try
            If Not ObjSettings.ObjDatabase.LoadHotListCountFromDB Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            LoadHotListCountFromDB = True
        Catch ex As Exception
            mstrError = ex.Message
            LoadHotListCountFromDB = False
        End Try
    End Function
    ''' <summary>
    ''' Returns the line count held by the shared database object rather than counting rows here; if
    ''' reading it throws, 0 is returned.
    ''' </summary>
    Public ReadOnly Property IntCount As Integer
        Get
            Try
                IntCount = ObjSettings.ObjDatabase.IntHotListLines
            Catch ex As Exception
                mstrError = ex.Message
                IntCount = 0
            End Try
        End Get

    End Property
    Private mdtHotLists As DataTable
    Public Property DtHotLists() As DataTable
        Get
            DtHotLists = mdtHotLists
        End Get
        Set(value As DataTable)
            mdtHotLists = value
        End Set
    End Property
    ''' <summary>
    ''' Before LoadHotLists has run the table is Nothing, so Rows throws and the Catch returns 0
    ''' instead of failing the caller.
    ''' </summary>
    Public ReadOnly Property IntHLCount As Integer
        Get
            Try
                IntHLCount = DtHotLists.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                IntHLCount = 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Always leaves a new empty table, so a reload never mixes old rows or columns with the new
    ''' result; LoadHotLists ignores the return value.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If Not mdtHotLists Is Nothing Then
                mdtHotLists = Nothing
            End If
            mdtHotLists = New DataTable
            ResetDT = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetDT = False
        End Try
    End Function
    Public Function LoadHotLists() As Boolean
        Try
            ResetDT()

            Using mcon As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                Dim returnstring As String
                Dim dreader As SQLiteDataReader

                mcon.Open()
                Dim mcomm As SQLiteCommand = mcon.CreateCommand
                ' ID and name are joined into one text column named "Hot List", e.g. ID 7 and name
                ' Dairy give "7-Dairy", and rows are sorted by name, not by ID.
                returnstring = "Select (ID || '-' || HotList) as [Hot List] from HotLists order by HotList"
                mcomm.CommandText = returnstring
                dreader = mcomm.ExecuteReader
                mdtHotLists.Load(dreader)
                AddToLog(" Loaded: " & mdtHotLists.Rows.Count)
                mcomm.Dispose()
            End Using
            LoadHotLists = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHotLists " + mstrError)
            LoadHotLists = False
        End Try
    End Function

    Private mdtHotListItems As DataTable
    Public Property DtHotListItems() As DataTable
        Get
            DtHotListItems = mdtHotListItems
        End Get
        Set(value As DataTable)
            mdtHotListItems = value
        End Set
    End Property
    Public ReadOnly Property IntHLItemsCount As Integer
        Get
            Try
                IntHLItemsCount = DtHotListItems.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                IntHLItemsCount = 0
            End Try
        End Get
    End Property
    Private Function ResetItemsDT() As Boolean
        Try
            If Not mdtHotListItems Is Nothing Then
                mdtHotListItems = Nothing
            End If
            mdtHotListItems = New DataTable
            ResetItemsDT = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetItemsDT = False
        End Try
    End Function
    Public Function LoadHotListItems(ByVal pintHLID As Integer) As Boolean
        Try
            ResetItemsDT()

            Using mcon As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                Dim returnstring As String
                Dim dreader As SQLiteDataReader

                mcon.Open()
                Dim mcomm As SQLiteCommand = mcon.CreateCommand
                ' Qty is 0 when the item has no line on the selected order. Unit falls back to the
                ' item's standard sell unit both when the order line stores 0 and when there is no
                ' line, since the CASE then yields NULL and ifNull supplies StdSell; e.g. a line
                ' Unit of 2 stays 2.
                returnstring = "select ifNull(L.Qty,0) as Qty,ifNull(case L.Unit when 0 then I.StdSell else L.Unit end,I.StdSell) as Unit "
                ' StdSell picks which of the four customer unit prices is shown, e.g. StdSell 3
                ' gives U3Price; a value outside 1 to 4, or no price row for the customer, gives
                ' 0.0.
                returnstring += ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0.0 end),0.0) as SSPrice "
                returnstring += ", ifNull(P.U1Retail,0.0) as Retail "
                returnstring += ",I.Whse,I.ItemNum,I.Item,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4 "
                returnstring += ",I.U4SS,I.QM4,I.UPC4,I.RtlPak,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand "
                returnstring += ",I.PHNum "
                returnstring += "from hotlistitems HL "
                ' The inner join drops hot-list entries whose item number is not in items, while
                ' the two left joins keep items with no order line or no customer price.
                returnstring += "join items I on (I.ItemNum = HL.ItemNo) "
                returnstring += "left Join orderlines L on (L.OrderID = " + ObjSettings.ObjSelOrder.IntOrderID.ToString + "  and L.ItemNum =I.ItemNum) "
                returnstring += "left join price P on (P.CustNum = @CustNum and P.ItemNum = I.ItemNum) "
                ' Order ID and hot-list ID are integers formatted into the text, while customer
                ' number and warehouse are bound as parameters; only items in the order's
                ' warehouse are kept.
                returnstring += "Where HL.id = " + pintHLID.ToString + " and I.Whse = @Whse "

                mcomm.CommandText = returnstring
                mcomm.Parameters.AddWithValue("@CustNum", If(ObjSettings.ObjSelOrder.StrCustNum, ""))
                mcomm.Parameters.AddWithValue("@Whse", If(ObjSettings.ObjSelOrder.StrWhse, ""))
                dreader = mcomm.ExecuteReader
                mdtHotListItems.Load(dreader)
                AddToLog(" Loaded: " & mdtHotListItems.Rows.Count)
                mcomm.Dispose() : mcomm = Nothing  'help the GC out 
            End Using
            LoadHotListItems = True
        Catch ex As Exception
            ' A Nothing selected order makes reading its ID throw, which ends here with False and
            ' the message in StrError and the log.
            mstrError = ex.Message
            AddToLog(" *** : LoadHotListItems " + mstrError)
            LoadHotListItems = False
        End Try
    End Function
End Class
