''' <summary>
''' Reads label versions, customers, orders and priced item rows from the SQLite database at
''' ObjSettings.ObjDatabase.StrConn into DataTables and objects held by the instance. Each load
''' method opens its own connection and replaces the table or object it fills. On failure it stores
''' the message in StrError, logs it and returns False rather than throwing. LoadVersionFromDB fills
''' ObjLabelVersion and then loads the matching ObjLabelSheet, so the sheet follows the last version
''' loaded. Both import methods fill DtRetailData through private SQL builders that emit the same
''' column names, so that table has one shape whichever import ran last.
''' </summary>
Public Class ClsSELTAVOLabelVersions
    Inherits ClsSQLDatabase

    Private mstrDOTable As String = "LabelVersions"
    Private mdtLabelVersions As DataTable
    Private mobjLabelVersion As ClsSELTAVOLabelVersion
    Private mobjLabelSheet As ClsSELTAVOLabelSheet
    Private mdtVersionData As DataTable
    Private mdtRetailData As DataTable
    Private mblnActiveOnly As Boolean = True
    Private mstrWarehouse As String = "1"

    ReadOnly Property StrDOTable As String
        Get
            Return mstrDOTable
        End Get
    End Property

    ''' <summary>
    ''' Lazily created so callers never get Nothing; the load methods replace the whole table rather
    ''' than clearing it.
    ''' </summary>
    Property DtLabelVersions As DataTable
        Get
            If mdtLabelVersions Is Nothing Then mdtLabelVersions = New DataTable
            Return mdtLabelVersions
        End Get
        Set(value As DataTable)
            mdtLabelVersions = value
        End Set
    End Property
    ReadOnly Property IntLabelVersionsCount() As Integer
        Get
            Try
                Return DtLabelVersions.Rows.Count
            Catch ex As Exception
                Me.StrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Fills DtLabelVersions with the versions of one sheet and type, sorted by Name. Each row has
    ''' a single column IDName joining id and name with a colon, e.g. VersionID 7 and Name Shelf
    ''' give 7:Shelf. The sheet id is an Integer, so only the type is passed as a parameter. A
    ''' reader error is rethrown to the outer handler, which leaves the new empty table, sets
    ''' StrError and returns False.
    ''' </summary>
    Public Function LoadLabelVersionsFromDB(ByVal pintSheetID As Integer, ByVal pstrType As String) As Boolean
        Try
            Dim lstrSQL As String
            ' The old table is dropped rather than cleared, so a DataTable a caller took earlier
            ' from DtLabelVersions keeps its rows.
            If Not mdtLabelVersions Is Nothing Then
                mdtLabelVersions = Nothing
            End If
            mdtLabelVersions = New DataTable
            Dim lDTTemp As New DataTable
            Dim dr As SQLite.SQLiteDataReader
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                lstrSQL = "SELECT (VersionID || ':' || Name) as IDName FROM LabelVersions WHERE SheetID = " & pintSheetID & " and Type=@Type ORDER BY Name "
                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                sqlcomm.Parameters.AddWithValue("@Type", pstrType)
                dr = sqlcomm.ExecuteReader()
                Try
                    mdtLabelVersions.Load(dr)
                    AddToLog(" LabelVersions Loaded: " & mdtLabelVersions.Rows.Count)
                Catch ex As Exception
                    Throw
                End Try
                sqlcomm.Dispose() ' release command
                sqlcomm = Nothing ' drop it
            End Using
            Return True
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : LoadLabelVersionsFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as the overload above but spans every sheet, filtering by type only.
    ''' </summary>
    Public Function LoadLabelVersionsFromDB(ByVal pstrType As String) As Boolean
        Try
            Dim lstrSQL As String
            If Not mdtLabelVersions Is Nothing Then
                mdtLabelVersions = Nothing
            End If
            mdtLabelVersions = New DataTable
            Dim lDTTemp As New DataTable
            Dim dr As SQLite.SQLiteDataReader
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                lstrSQL = "SELECT (VersionID || ':' || Name) as IDName FROM LabelVersions WHERE Type=@Type ORDER BY Name "
                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                sqlcomm.Parameters.AddWithValue("@Type", pstrType)
                dr = sqlcomm.ExecuteReader()
                Try
                    mdtLabelVersions.Load(dr)
                    AddToLog(" LabelVersions Loaded: " & mdtLabelVersions.Rows.Count)
                Catch ex As Exception
                    Throw
                End Try
                sqlcomm.Dispose() ' release command
                sqlcomm = Nothing ' drop it
            End Using
            Return True
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : LoadLabelVersionsFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the caller's table through ByRef with one IDName column, Num:Customer, listing only
    ''' customers that have at least one Price row. pblnSortByNum orders by Num, otherwise by
    ''' customer name. The caller's variable points to the new table even when the query then fails.
    ''' </summary>
    Public Function LoadCustomersDTFromDB(ByRef pdt As DataTable, ByVal pblnSortByNum As Boolean) As Boolean
        Try
            Dim lstrSQL As String
            If Not pdt Is Nothing Then
                pdt = Nothing
            End If
            pdt = New DataTable
            Dim dr As SQLite.SQLiteDataReader
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                If pblnSortByNum Then
                    lstrSQL = "SELECT DISTINCT (Num || ':' || Customer) as IDName FROM Custs WHERE Num in (SELECT Distinct CustNum FROM Price) ORDER BY num "
                Else
                    lstrSQL = "SELECT DISTINCT (Num || ':' || Customer) as IDName FROM Custs WHERE Num in (SELECT Distinct CustNum FROM Price) ORDER BY Customer "
                End If

                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                dr = sqlcomm.ExecuteReader()
                Try
                    pdt.Load(dr)
                    AddToLog(" Customers Loaded: " & pdt.Rows.Count)
                Catch ex As Exception
                    Throw
                End Try
                sqlcomm.Dispose() ' release command
                sqlcomm = Nothing ' drop it
            End Using
            Return True
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : LoadCustomersDTFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the caller's table with every Orders column for one customer, highest OrderID
    ''' first. An unknown customer gives an empty table and still returns True, unlike the import
    ''' methods, which return False on zero rows.
    ''' </summary>
    Public Function LoadCustSOsDTFromDB(ByRef pdt As DataTable, ByVal pstrCustNum As String) As Boolean
        Try
            Dim lstrSQL As String
            If Not pdt Is Nothing Then
                pdt = Nothing
            End If
            pdt = New DataTable
            Dim dr As SQLite.SQLiteDataReader
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                lstrSQL = "SELECT DISTINCT * FROM Orders O " &
                        "WHERE O.CustNum = @CustNum ORDER BY O.OrderID desc "

                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                sqlcomm.Parameters.AddWithValue("@CustNum", pstrCustNum)
                dr = sqlcomm.ExecuteReader()
                Try
                    pdt.Load(dr)
                    AddToLog(" Orders Loaded: " & pdt.Rows.Count)
                Catch ex As Exception
                    Throw
                End Try
                sqlcomm.Dispose() ' release command
                sqlcomm = Nothing ' drop it
            End Using
            Return True
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : LoadCustomersDTFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    ReadOnly Property ObjLabelVersion As ClsSELTAVOLabelVersion
        Get
            If mobjLabelVersion Is Nothing Then mobjLabelVersion = New ClsSELTAVOLabelVersion
            Return mobjLabelVersion
        End Get
    End Property

    ReadOnly Property ObjLabelSheet As ClsSELTAVOLabelSheet
        Get
            If mobjLabelSheet Is Nothing Then mobjLabelSheet = New ClsSELTAVOLabelSheet
            Return mobjLabelSheet
        End Get
    End Property

    ''' <summary>
    ''' Loads one LabelVersions row into a fresh ObjLabelVersion and then its sheet into
    ''' ObjLabelSheet. Success needs exactly one matching row and a successful LoadSheetFromDB. Zero
    ''' or several rows return False without touching the sheet.
    ''' </summary>
    Public Function LoadVersionFromDB(ByVal pintVersionID As Integer) As Boolean
        Dim lstrSQL As String
        Dim lblnLoaded As Boolean
        Dim dr As SQLite.SQLiteDataReader
        Dim lintRecs As Integer = 0
        Try

            If Not mobjLabelVersion Is Nothing Then
                mobjLabelVersion = Nothing
            End If
            mobjLabelVersion = New ClsSELTAVOLabelVersion
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute

                lstrSQL = "SELECT * FROM LabelVersions WHERE VersionID = '" & pintVersionID & "' "
                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                dr = sqlcomm.ExecuteReader()
                ' Each row read overwrites the same object, so with duplicates the last row wins,
                ' but lintRecs then exceeds 1 and the result is False.
                While dr.Read
                    Try
                        lintRecs += 1
                        mobjLabelVersion.IntVersionID = CInt(dr("VersionID").ToString.Trim)
                        mobjLabelVersion.IntSheetID = CInt(dr("SheetID").ToString.Trim)
                        mobjLabelVersion.StrType = dr("Type").ToString.Trim
                        mobjLabelVersion.StrName = dr("Name").ToString.Trim
                    Catch ex As Exception
                        ' If any field fails to convert, e.g. an empty SheetID, the name becomes
                        ' this fixed text. Fields set before the failure keep their values, and
                        ' the row still counts.
                        mobjLabelVersion.StrName = "2 by 1 inch"

                    End Try
                End While
                sqlcomm.Dispose() ' release command
                sqlcomm = Nothing ' drop it
            End Using
            If lintRecs = 1 Then
                lblnLoaded = True
                ' The sheet object is kept when it already has the version's SheetID and replaced
                ' otherwise, but LoadSheetFromDB runs in either case, so the sheet data is reread.
                If mobjLabelSheet Is Nothing Then
                    mobjLabelSheet = New ClsSELTAVOLabelSheet
                Else
                    If mobjLabelSheet.IntSheetID <> mobjLabelVersion.IntSheetID Then
                        mobjLabelSheet = Nothing
                        mobjLabelSheet = New ClsSELTAVOLabelSheet
                    End If
                End If
                ' The method returns the sheet load's result, overriding the True set above.
                lblnLoaded = mobjLabelSheet.LoadSheetFromDB(mobjLabelVersion.IntSheetID)
            Else
                lblnLoaded = False
            End If
            Return lblnLoaded
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : LoadVersionFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    Property DtVersionData As DataTable
        Get
            If mdtVersionData Is Nothing Then mdtVersionData = New DataTable
            Return mdtVersionData
        End Get
        Set(value As DataTable)
            mdtVersionData = value
        End Set
    End Property

    ''' <summary>
    ''' Fills DtVersionData with all LabelVersionData rows for the version. It returns False on zero
    ''' rows as well as on error, leaving an empty table in both cases.
    ''' </summary>
    Public Function LoadVersionDataFromDB(ByVal pintVersionID As Integer) As Boolean
        Dim lstrSQL As String
        Dim dr As SQLite.SQLiteDataReader
        Dim lintRecs As Integer = 0
        Try

            If Not mdtVersionData Is Nothing Then
                mdtVersionData = Nothing
            End If
            mdtVersionData = New DataTable
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                lstrSQL = "SELECT * FROM LabelVersionData WHERE VersionID=" & pintVersionID.ToString ' SQL statement
                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                dr = sqlcomm.ExecuteReader()
                mdtVersionData.Load(dr)
                lintRecs = mdtVersionData.Rows.Count
                sqlcomm.Dispose() ' release command
            End Using
            If lintRecs = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : LoadVersionDataFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    Property DtRetailData As DataTable
        Get
            If mdtRetailData Is Nothing Then mdtRetailData = New DataTable
            Return mdtRetailData
        End Get
        Set(value As DataTable)
            mdtRetailData = value
        End Set
    End Property
    Property BlnActiveOnly As Boolean
        Get
            Return mblnActiveOnly
        End Get
        Set(value As Boolean)
            mblnActiveOnly = value
        End Set
    End Property
    ''' <summary>
    ''' Blank or whitespace values read and write as "1", so the warehouse is never empty; e.g.
    ''' setting "  " stores "1".
    ''' </summary>
    Property StrWarehouse As String
        Get
            If mstrWarehouse.Trim.Length = 0 Then mstrWarehouse = "1"
            Return mstrWarehouse
        End Get
        Set(value As String)
            If value.Trim.Length = 0 Then value = "1"
            mstrWarehouse = value
        End Set
    End Property
    ''' <summary>
    ''' Fills DtRetailData with item rows priced for a customer, optionally limited to a
    ''' comma-separated item list. It returns False on zero rows or on error; in both cases
    ''' DtRetailData is a new table, not the previous results.
    ''' </summary>
    Public Function ImportRetailItemsFromDB(ByVal pstrCustNum As String, ByVal pstrItems As String) As Boolean
        Dim lstrSQL As String
        Dim lstrWhere As String = ""
        Dim dr As SQLite.SQLiteDataReader
        Dim lintRecords As Integer = 0
        Dim lstrItemList() As String = New String() {}
        Try

            If Not DtRetailData Is Nothing Then
                DtRetailData = Nothing
            End If
            DtRetailData = New DataTable
            ' Empty pstrItems adds no WHERE clause, so every item is returned.
            If pstrItems.Trim.Length > 0 Then
                ' IndexOf > 0 means a comma after the first character. A leading comma, as in
                ' ",A1", takes the single-item path and is matched as the whole text.
                If pstrItems.IndexOf(",") > 0 Then
                    ' E.g. "A1, B2" splits into "A1" and " B2", giving WHERE I.ITEMNUM in
                    ' (@Item0,@Item1). The values are trimmed when bound below.
                    lstrItemList = pstrItems.Split(","c)
                    Dim lstrParamNames(lstrItemList.Length - 1) As String
                    For lintIdx As Integer = 0 To lstrItemList.Length - 1
                        lstrParamNames(lintIdx) = "@Item" & lintIdx.ToString
                    Next
                    lstrWhere = " WHERE I.ITEMNUM in (" & String.Join(",", lstrParamNames) & ") "
                Else
                    lstrWhere = " WHERE I.ITEMNUM = @ItemNum "

                End If
            End If
            ' GetSQLforRSL refers to @CustNum only when the customer number is non-blank, which
            ' matches the binding condition below.
            lstrSQL = GetSQLforRSL(pstrCustNum, lstrWhere)
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                ' These conditions must mirror the ones that built the SELECT and the WHERE
                ' clause, so every placeholder in the text gets a value.
                If pstrCustNum.Trim.Length > 0 Then sqlcomm.Parameters.AddWithValue("@CustNum", pstrCustNum)
                ' The single item is bound as given, without the trimming applied to list items.
                If pstrItems.Trim.Length > 0 AndAlso pstrItems.IndexOf(",") <= 0 Then sqlcomm.Parameters.AddWithValue("@ItemNum", pstrItems)
                If pstrItems.Trim.Length > 0 AndAlso pstrItems.IndexOf(",") > 0 Then
                    For lintIdx As Integer = 0 To lstrItemList.Length - 1
                        sqlcomm.Parameters.AddWithValue("@Item" & lintIdx.ToString, lstrItemList(lintIdx).Trim)
                    Next
                End If
                dr = sqlcomm.ExecuteReader()
                DtRetailData.Load(dr)
                lintRecords = DtRetailData.Rows.Count
                sqlcomm.Dispose() ' release command
            End Using
            If lintRecords = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : ImportRetailItemsFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the item query for one customer: ITEMS rows left-joined to that customer's Price row
    ''' and to their SC class, with blank or zero literals for columns the tables do not supply,
    ''' ordered by item name. A blank customer number uses '000000' both as the CustNum column and
    ''' in the price join. Missing prices come back as 0.0 through IFNull, while Class stays null
    ''' when no class matches.
    ''' </summary>
    Private Function GetSQLforRSL(ByVal pstrCustNum As String, ByVal pstrWhere As String) As String
        Dim lstrSQL As String = ""
        Dim lstrSelect, lstrFrom, lstrWhere, lstrGroup As String
        Try
            lstrSelect = "SELECT "
            If pstrCustNum.Trim.Length > 0 Then
                lstrSelect &= " @CustNum as CustNum"
            Else
                lstrSelect &= " '000000' as CustNum"
            End If

            lstrSelect &= ", I.Whse, I.CatNum,I.SCNum, '' as Vendor, I.ItemNum"

            lstrSelect &= ", I.Item,'' as EntryDt, I.Status "
            lstrSelect &= ", I.PHNum, I.QM1, I.QM2, I.QM3, I.QM4 "
            lstrSelect &= ", I.UM1, I.UM2, I.UM3, I.UM4 "

            lstrSelect &= ", I.UPC1, I.UPC2, I.UPC3, I.UPC4 "
            lstrSelect &= ", 0 MSRP, IFNull(P.U1Retail,0.0) as Retail, 0 as ConUnits, I.RtlPak as RtlPakDesc "

            lstrSelect &= ", I.GuReturn as GRet, I.StdSell  "
            lstrSelect &= ", 0 as U1MOQ, 0 as U2MOQ, 0 as U3MOQ, 0 as U4MOQ "


            lstrSelect &= ", IFNull(P.U1Price,0.0) as U1Price, IFNull(P.U2Price,0.0) as U2Price, IFNull(P.U3Price,0.0) as U3Price, IFNull(P.U4Price,0.0) as U4Price  "
            lstrSelect &= ", C.ClsName as Class "

            lstrFrom = " FROM ITEMS I "
            If pstrCustNum.Trim.Length > 0 Then
                lstrFrom &= " left join price P on (P.CustNum = @CustNum and P.ItemNum= I.ItemNum) "
            Else
                lstrFrom &= " left join price P on (P.CustNum = '000000' and P.ItemNum= I.ItemNum) "
            End If

            lstrFrom &= " left join classes C on (C.ClassType = 'SC' and C.ClsNum = I.SCNum) "
            lstrWhere = pstrWhere
            lstrGroup = " ORDER BY I.Item "

            ' pstrWhere sits between the joins and ORDER BY, so it must start with WHERE or be
            ' empty.
            lstrSQL = lstrSelect & lstrFrom & lstrWhere & lstrGroup
            Return lstrSQL
        Catch ex As Exception
            ' On an exception the partial text plus the message is returned, and the caller
            ' executes that as its SQL.
            Return lstrSQL & "::" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Fills DtRetailData with the lines of one sales order when pstrSO is non-blank, or otherwise
    ''' with every item the customer has ever ordered. In the first case pstrCustNum is not used and
    ''' the CustNum column comes from the order. It returns False on zero rows or on error.
    ''' </summary>
    Public Function ImportSOLinesFromDB(ByVal pstrCustNum As String, ByVal pstrSO As String) As Boolean
        Dim lstrSQL As String
        Dim lstrWhere As String = ""
        Dim dr As SQLite.SQLiteDataReader
        Dim lintRecords As Integer = 0
        Try

            If Not DtRetailData Is Nothing Then
                DtRetailData = Nothing
            End If
            DtRetailData = New DataTable

            If pstrSO.Trim.Length > 0 Then
                lstrSQL = GetSQLforRSLOrderSO(pstrSO)
            Else
                lstrWhere = " WHERE I.ITEMNUM in (SELECT Distinct ItemNum FROM OrderLines where OrderID in (SELECT OrderID FROM Orders WHERE CustNum = @CustNum)) "
                lstrSQL = GetSQLforRSLOrder(pstrCustNum, lstrWhere)
            End If
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn) ' creating a new instance for connection to SQLite
                sqlconn.Open() ' opens the SQLite database connection
                Dim sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand ' intitalizes a command to execute
                sqlcomm.CommandText = lstrSQL ' puts the SELECT SQL statement into the command
                ' Binds only the placeholder the chosen SQL uses: @SO for the order query,
                ' @CustNum for the customer query.
                If pstrSO.Trim.Length > 0 Then
                    sqlcomm.Parameters.AddWithValue("@SO", pstrSO.Trim)
                Else
                    sqlcomm.Parameters.AddWithValue("@CustNum", pstrCustNum)
                End If
                dr = sqlcomm.ExecuteReader()
                DtRetailData.Load(dr)
                lintRecords = DtRetailData.Rows.Count
                sqlcomm.Dispose() ' release command
            End Using
            If lintRecords = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Me.StrError = ex.Message
            AddToLog(" *** : ImportSOLinesFromDB " & Me.StrError)
            Return False
        End Try
    End Function
    Private Function GetSQLforRSLOrder(ByVal pstrCustNum As String, ByVal pstrWhere As String) As String
        Dim lstrSQL As String = ""
        Dim lstrSelect, lstrFrom, lstrWhere, lstrGroup As String
        Try
            lstrSelect = "SELECT @CustNum as CustNum "


            lstrSelect &= ", I.Whse, I.CatNum,I.SCNum, '' as Vendor, I.ItemNum"

            lstrSelect &= ", I.Item,'' as EntryDt, I.Status "
            lstrSelect &= ", I.PHNum, I.QM1, I.QM2, I.QM3, I.QM4 "
            lstrSelect &= ", I.UM1, I.UM2, I.UM3, I.UM4 "

            lstrSelect &= ", I.UPC1, I.UPC2, I.UPC3, I.UPC4 "
            lstrSelect &= ", 0 MSRP, IFNull(P.U1Retail,0.0) as Retail, 0 as ConUnits, I.RtlPak as RtlPakDesc "

            lstrSelect &= ", I.GuReturn as GRet, I.StdSell  "
            lstrSelect &= ", 0 as U1MOQ, 0 as U2MOQ, 0 as U3MOQ, 0 as U4MOQ "


            lstrSelect &= ", IFNull(P.U1Price,0.0) as U1Price, IFNull(P.U2Price,0.0) as U2Price, IFNull(P.U3Price,0.0) as U3Price, IFNull(P.U4Price,0.0) as U4Price  "
            lstrSelect &= ", IFNull(C.ClsName,'') as Class "

            lstrFrom = " FROM ITEMS I "
            lstrFrom &= " left join price P on (P.CustNum = @CustNum and P.ItemNum= I.ItemNum) "

            lstrFrom &= " left join classes C on (C.ClassType = 'SC' and C.ClsNum = I.SCNum) "
            lstrWhere = pstrWhere
            lstrGroup = " ORDER BY I.Item "

            lstrSQL = lstrSelect & lstrFrom & lstrWhere & lstrGroup
            Return lstrSQL
        Catch ex As Exception
            Return lstrSQL & "::" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Starts from the order's lines, so each line gives one row in LineNum order even if an item
    ''' repeats. Items are matched in the order's warehouse and priced for the order's customer. A
    ''' line whose item is not found there still yields a row, with null item columns.
    ''' </summary>
    Private Function GetSQLforRSLOrderSO(ByVal pstrSO As String) As String
        Dim lstrSQL As String = ""
        Dim lstrSelect, lstrFrom, lstrWhere, lstrGroup As String
        Try
            lstrSelect = "SELECT " & "O.CustNum "


            lstrSelect &= ", I.Whse, I.CatNum,I.SCNum, '' as Vendor, I.ItemNum"

            lstrSelect &= ", I.Item,'' as EntryDt, I.Status "
            lstrSelect &= ", I.PHNum, I.QM1, I.QM2, I.QM3, I.QM4 "
            lstrSelect &= ", I.UM1, I.UM2, I.UM3, I.UM4 "

            lstrSelect &= ", I.UPC1, I.UPC2, I.UPC3, I.UPC4 "
            lstrSelect &= ", 0 MSRP, IFNull(P.U1Retail,0.0) as Retail, 0 as ConUnits, I.RtlPak as RtlPakDesc "

            lstrSelect &= ", I.GuReturn as GRet, I.StdSell  "
            lstrSelect &= ", 0 as U1MOQ, 0 as U2MOQ, 0 as U3MOQ, 0 as U4MOQ "


            lstrSelect &= ", IFNull(P.U1Price,0.0) as U1Price, IFNull(P.U2Price,0.0) as U2Price, IFNull(P.U3Price,0.0) as U3Price, IFNull(P.U4Price,0.0) as U4Price  "
            lstrSelect &= ", IFNull(C.ClsName,'') as Class "

            lstrFrom = " from orderlines L "
            lstrFrom &= " left join Orders O on (O.OrderId = L.OrderId) "
            lstrFrom &= " left join items I on (i.itemnum = L.itemNum and I.Whse = O.Whse) "
            lstrFrom &= " left join price P on (P.CustNum = O.CustNum and P.ItemNum= I.ItemNum) "

            lstrFrom &= " left join classes C on (C.ClassType = 'SC' and C.ClsNum = I.SCNum) "
            ' @SO is bound as the trimmed order text.
            lstrWhere = " where L.orderid = @SO"
            lstrGroup = " ORDER BY L.LineNum "

            lstrSQL = lstrSelect & lstrFrom & lstrWhere & lstrGroup
            Return lstrSQL
        Catch ex As Exception
            Return lstrSQL & "::" & ex.Message
        End Try
    End Function

End Class
