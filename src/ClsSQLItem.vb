' Holds one catalog item as a set of string fields and fills them from a SQLite database: by item
' number, by warehouse and item number, by scanned code through the SCANS table, or joined with a
' customer's price row. Each row loader rebuilds the shared DataTable mdt, reads rows into it and
' copies the first row into the fields through InternalFill, so the fields describe whichever
' lookup last succeeded. FindViaCALRODORLogic and its pricing twin reshape a raw barcode according
' to its length and try a fixed sequence of lookups. They stop at the first hit and return the
' item number with a case tag. Errors are caught inside each member, stored in mstrError or the
' log, and reported as False, zero, or an empty or error string instead of being thrown.
Imports System.Data.SQLite
Public Class ClsSQLItem
    ''' <summary>
    ''' Message of the most recent caught exception. Nothing in the class resets it to empty, so a
    ''' later successful call leaves an older message in place; read it only right after a member
    ''' reports failure.
    ''' </summary>
    Private mstrError As String = ""
    ''' <summary>
    ''' Running text log built by AddToLog, one CRLF-terminated line per entry. It grows with every
    ''' load until ClearLog empties it, and the constructor starts each instance with a cleared log.
    ''' </summary>
    Private mstrLog As String = ""
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property
    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property
    ''' <summary>
    ''' Empties the accumulated log and returns True; the False branch records the exception text in
    ''' mstrError rather than in the log it was clearing.
    ''' </summary>
    Public Function ClearLog() As Boolean
        Try
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The parameter has no declared type, so it arrives as Object and the &amp; operator turns
    ''' numbers into text, for example " Loaded: " &amp; 1 gives " Loaded: 1". Failures go to
    ''' mstrError because logging cannot log its own failure.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Besides starting a fresh log, each construction adds one to the shared
    ''' ObjSettings.intItemInstance counter, which DebugPrint reports. Every New ClsSQLItem
    ''' anywhere, including the temporary ones made inside the barcode search, raises that count.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsSQLItem : New.")
            ObjSettings.intItemInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Releases the backing DataTable and clears the reference so the Dt getter will build a new
    ''' empty table on next access. A second call finds mdt already Nothing, so Dispose raises a
    ''' null reference error that is caught and written to the log with a *** prefix.
    ''' </summary>
    Public Sub Cleanup()
        Try
            mdt.Dispose()
            mdt = Nothing
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    Private mintCount As Integer = 0 'Count of Records
    ''' <summary>
    ''' Working table shared by every loader. ResetDT replaces it before each query, and after a
    ''' load it holds the raw rows the query returned, so Dt exposes the last result set, not just
    ''' the filled fields.
    ''' </summary>
    Private mdt As DataTable 'Data table for class
    ''' <summary>
    ''' The getter creates an empty table on demand, so callers never receive Nothing even after
    ''' Cleanup. The setter accepts any table, including Nothing, which the next get then replaces
    ''' with a new empty one.
    ''' </summary>
    Public Property Dt() As DataTable
        Get
            If mdt Is Nothing Then
                mdt = New DataTable
            End If
            Return mdt
        End Get
        Set(ByVal Value As DataTable)
            mdt = Value
        End Set
    End Property
    ''' <summary>
    ''' Counts rows through the Dt getter rather than mdt directly, so it returns 0 instead of
    ''' failing when no table exists yet. Any other exception is stored in mstrError and also yields
    ''' 0.
    ''' </summary>
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                Return Dt.Rows.Count()
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Drops the old table reference and installs an empty one, so a following Load starts with no
    ''' columns and no rows and picks up the schema of the next query. Every row loader calls this
    ''' first.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If mdt IsNot Nothing Then
                mdt = Nothing
            End If
            mdt = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Splits a comma-separated list and adds one column per piece to mdt, for example
    ''' "Whse,ItemNum" gives two columns. Pieces are not trimmed, so "A, B" produces a column named
    ''' " B". A repeated name makes Add throw; the columns already added stay, the message is logged
    ''' and False is returned. mdt must exist, since this does not go through the Dt getter.
    ''' </summary>
    Private Function LoadColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim lstrColumn() As String = pstrColumns.Split(",")
            For i As Integer = 0 To lstrColumn.Length - 1
                mdt.Columns.Add(lstrColumn(i))
            Next
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function
    'Properties
    Private mstrProblemCount As String = ""
    Private mintProblemCount As Integer = 0
    ''' <summary>
    ''' The defaults below are what a new instance reports before any successful load, for example
    ''' item number "000000", description "Not in File" and the unit names "UM1" to "UM4". The first
    ''' InternalFill or InternalFillNew overwrites them all except as noted on InternalFillNew.
    ''' </summary>
    Private mstrWhse As String = "" 'SQL Strings
    Private mstrItemNum As String = "000000" 'SQL Strings
    Private mstrItem As String = "Not in File" 'SQL Strings
    Private mstrUM1 As String = "UM1" 'SQL Strings
    Private mstrUM2 As String = "UM2" 'SQL Strings
    Private mstrUM3 As String = "UM3" 'SQL Strings
    Private mstrUM4 As String = "UM4" 'SQL Strings
    ''' <summary>
    ''' Sell-unit flags default to "Y" for units 1 and 2 and "N" for units 3 and 4.
    ''' DetermineSalesOrderUnit compares these against "Y" when the order type does not force a
    ''' unit.
    ''' </summary>
    Private mstrU1SS As String = "Y" 'SQL Strings
    Private mstrU2SS As String = "Y" 'SQL Strings
    Private mstrU3SS As String = "N" 'SQL Strings
    Private mstrU4SS As String = "N" 'SQL Strings
    Private mstrQM1 As String = "1" 'SQL Strings
    Private mstrQM2 As String = "1" 'SQL Strings
    Private mstrQM3 As String = "1" 'SQL Strings
    Private mstrQM4 As String = "1" 'SQL Strings
    Private mstrUPC1 As String = "" 'SQL Strings
    Private mstrUPC2 As String = "" 'SQL Strings
    Private mstrUPC3 As String = "" 'SQL Strings
    Private mstrUPC4 As String = "" 'SQL Strings
    Private mstrRtlPak As String = "" 'SQL Strings
    Private mstrGuReturn As String = "N" 'SQL Strings
    Private mstrSubItem As String = "000000" 'SQL Strings
    Private mstrQOH1 As String = "0" 'SQL Strings
    Private mstrQOH2 As String = "0" 'SQL Strings
    Private mstrQOH3 As String = "0" 'SQL Strings
    Private mstrQOH4 As String = "0" 'SQL Strings
    Private mstrStatus As String = "A" 'SQL Strings
    ''' <summary>
    ''' Defaults to "2", so on an unloaded instance DetermineSalesOrderUnit treats unit 2 as the
    ''' pricing unit.
    ''' </summary>
    Private mstrStdSell As String = "2" 'SQL Strings
    Private mstrSSUQOH As String = "0" 'SQL Strings
    Private mstrCatNum As String = "" 'SQL Strings
    Private mstrSCNum As String = "" 'SQL Strings
    Private mstrPCNum As String = "" 'SQL Strings
    Private mstrBrand As String = "" 'SQL Strings
    Private mstrPHNum As String = "" 'SQL Strings
    Private mstrMnfrNum As String = "" 'SQL Strings
    Private mstrSubStatus As String = "" 'SQL Strings
    Private mstrMinQty1 As String = "" 'SQL Strings
    Private mstrMinQty2 As String = "" 'SQL Strings
    Private mstrMinQty3 As String = "" 'SQL Strings
    Private mstrMinQty4 As String = "" 'SQL Strings
    Private mstrMinMult1 As String = "" 'SQL Strings
    Private mstrMinMult2 As String = "" 'SQL Strings
    Private mstrMinMult3 As String = "" 'SQL Strings
    Private mstrMinMult4 As String = "" 'SQL Strings
    Private mstrMaxAllocQty As String = "" 'SQL Strings
    Private mstrMaxAllocUnit As String = "" 'SQL Strings
    Private mstrBkExclude As String = "" 'SQL Strings
    Private mstrAuthReq As String = "" 'SQL Strings
    Private mstrPreBookOnly As String = "" 'SQL Strings
    Private mstrRtlBkExclude As String = "" 'SQL Strings
    Private mstrU1Retail As String = "" 'SQL Strings


    ''' <summary>
    ''' Each property from here through StrRtlBkExclude simply reads or writes its backing field
    ''' with no checks. Values set through them are overwritten by the next successful load.
    ''' </summary>
    Public Property StrWhse() As String
        Get
            Return mstrWhse
        End Get
        Set(ByVal Value As String)
            mstrWhse = Value
        End Set
    End Property
    Public Property StrItemNum() As String
        Get
            Return mstrItemNum
        End Get
        Set(ByVal Value As String)
            mstrItemNum = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to "Not in File", while a placeholder built by LoadNewItem uses "Item Not in File".
    ''' The two texts differ, so callers that test for a missing item must check for both.
    ''' </summary>
    Public Property StrItem() As String
        Get
            Return mstrItem
        End Get
        Set(ByVal Value As String)
            mstrItem = Value
        End Set
    End Property
    Public Property StrUM1() As String
        Get
            Return mstrUM1
        End Get
        Set(ByVal Value As String)
            mstrUM1 = Value
        End Set
    End Property
    Public Property StrUM2() As String
        Get
            Return mstrUM2
        End Get
        Set(ByVal Value As String)
            mstrUM2 = Value
        End Set
    End Property
    Public Property StrUM3() As String
        Get
            Return mstrUM3
        End Get
        Set(ByVal Value As String)
            mstrUM3 = Value
        End Set
    End Property
    Public Property StrUM4() As String
        Get
            Return mstrUM4
        End Get
        Set(ByVal Value As String)
            mstrUM4 = Value
        End Set
    End Property
    ''' <summary>
    ''' Compared with "Y" by DetermineSalesOrderUnit when deciding whether unit 1 may be sold on a
    ''' non-type-1 order; the same applies to StrU2SS through StrU4SS for units 2 to 4.
    ''' </summary>
    Public Property StrU1SS() As String
        Get
            Return mstrU1SS
        End Get
        Set(ByVal Value As String)
            mstrU1SS = Value
        End Set
    End Property
    Public Property StrU2SS() As String
        Get
            Return mstrU2SS
        End Get
        Set(ByVal Value As String)
            mstrU2SS = Value
        End Set
    End Property
    Public Property StrU3SS() As String
        Get
            Return mstrU3SS
        End Get
        Set(ByVal Value As String)
            mstrU3SS = Value
        End Set
    End Property
    Public Property StrU4SS() As String
        Get
            Return mstrU4SS
        End Get
        Set(ByVal Value As String)
            mstrU4SS = Value
        End Set
    End Property
    Public Property StrQM1() As String
        Get
            Return mstrQM1
        End Get
        Set(ByVal Value As String)
            mstrQM1 = Value
        End Set
    End Property
    Public Property StrQM2() As String
        Get
            Return mstrQM2
        End Get
        Set(ByVal Value As String)
            mstrQM2 = Value
        End Set
    End Property
    Public Property StrQM3() As String
        Get
            Return mstrQM3
        End Get
        Set(ByVal Value As String)
            mstrQM3 = Value
        End Set
    End Property
    Public Property StrQM4() As String
        Get
            Return mstrQM4
        End Get
        Set(ByVal Value As String)
            mstrQM4 = Value
        End Set
    End Property
    Public Property StrUPC1() As String
        Get
            Return mstrUPC1
        End Get
        Set(ByVal Value As String)
            mstrUPC1 = Value
        End Set
    End Property
    Public Property StrUPC2() As String
        Get
            Return mstrUPC2
        End Get
        Set(ByVal Value As String)
            mstrUPC2 = Value
        End Set
    End Property
    Public Property StrUPC3() As String
        Get
            Return mstrUPC3
        End Get
        Set(ByVal Value As String)
            mstrUPC3 = Value
        End Set
    End Property
    Public Property StrUPC4() As String
        Get
            Return mstrUPC4
        End Get
        Set(ByVal Value As String)
            mstrUPC4 = Value
        End Set
    End Property
    Public Property StrRtlPak() As String
        Get
            Return mstrRtlPak
        End Get
        Set(ByVal Value As String)
            mstrRtlPak = Value
        End Set
    End Property
    Public Property StrGuReturn() As String
        Get
            Return mstrGuReturn
        End Get
        Set(ByVal Value As String)
            mstrGuReturn = Value
        End Set
    End Property
    Public Property StrSubItem() As String
        Get
            Return mstrSubItem
        End Get
        Set(ByVal Value As String)
            mstrSubItem = Value
        End Set
    End Property
    Public Property StrQOH1() As String
        Get
            Return mstrQOH1
        End Get
        Set(ByVal Value As String)
            mstrQOH1 = Value
        End Set
    End Property
    Public Property StrQOH2() As String
        Get
            Return mstrQOH2
        End Get
        Set(ByVal Value As String)
            mstrQOH2 = Value
        End Set
    End Property
    Public Property StrQOH3() As String
        Get
            Return mstrQOH3
        End Get
        Set(ByVal Value As String)
            mstrQOH3 = Value
        End Set
    End Property
    Public Property StrQOH4() As String
        Get
            Return mstrQOH4
        End Get
        Set(ByVal Value As String)
            mstrQOH4 = Value
        End Set
    End Property
    Public Property StrStatus() As String
        Get
            Return mstrStatus
        End Get
        Set(ByVal Value As String)
            mstrStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as text but compared with integers 1 to 4 in DetermineSalesOrderUnit. Visual Basic
    ''' converts the text to a number for that comparison, so a value such as "A" makes the
    ''' comparison throw there.
    ''' </summary>
    Public Property StrStdSell() As String
        Get
            Return mstrStdSell
        End Get
        Set(ByVal Value As String)
            mstrStdSell = Value
        End Set
    End Property
    Public Property StrSSUQOH() As String
        Get
            Return mstrSSUQOH
        End Get
        Set(ByVal Value As String)
            mstrSSUQOH = Value
        End Set
    End Property
    Public Property StrCatNum() As String
        Get
            Return mstrCatNum
        End Get
        Set(ByVal Value As String)
            mstrCatNum = Value
        End Set
    End Property
    Public Property StrSCNum() As String
        Get
            Return mstrSCNum
        End Get
        Set(ByVal Value As String)
            mstrSCNum = Value
        End Set
    End Property
    Public Property StrPCNum() As String
        Get
            Return mstrPCNum
        End Get
        Set(ByVal Value As String)
            mstrPCNum = Value
        End Set
    End Property
    Public Property StrBrand() As String
        Get
            Return mstrBrand
        End Get
        Set(ByVal Value As String)
            mstrBrand = Value
        End Set
    End Property
    Public Property StrPHNum() As String
        Get
            Return mstrPHNum
        End Get
        Set(ByVal Value As String)
            mstrPHNum = Value
        End Set
    End Property
    Public Property StrMnfrNum() As String
        Get
            Return mstrMnfrNum
        End Get
        Set(ByVal Value As String)
            mstrMnfrNum = Value
        End Set
    End Property
    Public Property StrSubStatus() As String
        Get
            Return mstrSubStatus
        End Get
        Set(ByVal Value As String)
            mstrSubStatus = Value
        End Set
    End Property
    Public Property StrMinQty1() As String
        Get
            Return mstrMinQty1
        End Get
        Set(ByVal Value As String)
            mstrMinQty1 = Value
        End Set
    End Property
    Public Property StrMinQty2() As String
        Get
            Return mstrMinQty2
        End Get
        Set(ByVal Value As String)
            mstrMinQty2 = Value
        End Set
    End Property
    Public Property StrMinQty3() As String
        Get
            Return mstrMinQty3
        End Get
        Set(ByVal Value As String)
            mstrMinQty3 = Value
        End Set
    End Property
    Public Property StrMinQty4() As String
        Get
            Return mstrMinQty4
        End Get
        Set(ByVal Value As String)
            mstrMinQty4 = Value
        End Set
    End Property
    Public Property StrMinMult1() As String
        Get
            Return mstrMinMult1
        End Get
        Set(ByVal Value As String)
            mstrMinMult1 = Value
        End Set
    End Property
    Public Property StrMinMult2() As String
        Get
            Return mstrMinMult2
        End Get
        Set(ByVal Value As String)
            mstrMinMult2 = Value
        End Set
    End Property
    Public Property StrMinMult3() As String
        Get
            Return mstrMinMult3
        End Get
        Set(ByVal Value As String)
            mstrMinMult3 = Value
        End Set
    End Property
    Public Property StrMinMult4() As String
        Get
            Return mstrMinMult4
        End Get
        Set(ByVal Value As String)
            mstrMinMult4 = Value
        End Set
    End Property
    Public Property StrMaxAllocQty() As String
        Get
            Return mstrMaxAllocQty
        End Get
        Set(ByVal Value As String)
            mstrMaxAllocQty = Value
        End Set
    End Property
    Public Property StrMaxAllocUnit() As String
        Get
            Return mstrMaxAllocUnit
        End Get
        Set(ByVal Value As String)
            mstrMaxAllocUnit = Value
        End Set
    End Property
    Public Property StrBkExclude() As String
        Get
            Return mstrBkExclude
        End Get
        Set(ByVal Value As String)
            mstrBkExclude = Value
        End Set
    End Property
    Public Property StrAuthReq() As String
        Get
            Return mstrAuthReq
        End Get
        Set(ByVal Value As String)
            mstrAuthReq = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by the PreBkOnly column of the row; the property name spells the word out while the
    ''' column does not.
    ''' </summary>
    Public Property StrPrebookOnly() As String
        Get
            Return mstrPreBookOnly
        End Get
        Set(ByVal Value As String)
            mstrPreBookOnly = Value
        End Set
    End Property
    Public Property StrRtlBkExclude() As String
        Get
            Return mstrRtlBkExclude
        End Get
        Set(ByVal Value As String)
            mstrRtlBkExclude = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a three-line text of the shared instance count, item number and description from the
    ''' fields as they stand. On a fresh instance that is the defaults "000000" and "Not in File".
    ''' </summary>
    Public Function DebugPrint() As String
        Dim lstr As String = ""
        Try
            lstr = "Instances: " & ObjSettings.intItemInstance & vbCrLf
            lstr += "Num:      " & mstrItemNum & vbCrLf
            lstr += "Item: " & mstrItem & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try
        Return lstr
    End Function

    ''' <summary>
    ''' Filled twice by LoadItemWithPricing: InternalFill sets it from the row or to empty, then
    ''' InternalFillPricing overwrites it, using "0.00" when the column is null.
    ''' </summary>
    Public Property StrU1Retail() As String
        Get
            Return mstrU1Retail
        End Get
        Set(ByVal Value As String)
            mstrU1Retail = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads one item together with the price row for one customer. The customer number is turned
    ''' into six zero-padded digits, so 42 becomes "000042", and it is matched to P.custnum. The
    ''' item number is matched as a bare integer. Because the join is left, an item with no price
    ''' row still returns one row with null price columns. String arguments passed by the callers
    ''' below are converted to Integer at the call, and a non-numeric value fails there.
    ''' </summary>
    Public Function LoadItemWithPricing(ByVal pintCustNum As Integer, ByVal pintItemNum As Integer) As Boolean
        Try
            ResetDT()
            'Create the Command.
            Dim lstrSQL As String
            Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conn.Open() 'Open our connection.
                Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                ' For customer 42 and item 123 the statement reads "... on (P.custnum = '000042'
                ' and P.itemnum = I.itemnum) WHERE I.ItemNum = 123". The values are written into
                ' the text here, unlike the other queries in the class, which bind parameters.
                lstrSQL = "Select I.*, P.* from ITEMS I left join price P on " &
                "(P.custnum = '" & pintCustNum.ToString.PadLeft(6, "0") & "' and P.itemnum = I.itemnum) " &
                "WHERE I.ItemNum = " & pintItemNum.ToString
                cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                Dim l_rdr As SQLiteDataReader = cmd.ExecuteReader
                ' I.* and P.* are read into one table, so columns with the same name in both
                ' tables, such as ItemNum, appear under distinct names chosen during Load.
                ' InternalFill then reads them by name from that table.
                mdt.Load(l_rdr) 'Load the table
                AddToLog(" Loaded: " & mdt.Rows.Count())
                ' The fields are filled only when exactly one row came back. With two or more
                ' rows, for example several matching price rows, the fields keep their earlier
                ' values but the method still returns True at the end.
                If mdt.Rows.Count = 1 Then
                    InternalFill(mdt.Rows(0))
                    InternalFillPricing(mdt.Rows(0))
                End If
                cmd.Dispose()
            End Using
            ' Success means at least one row was read, whether or not the fields were filled. Zero
            ' rows returns False with the fields untouched.
            If mdt.Rows.Count > 0 Then Return True Else Return False
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItem " & mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Copies each named column of the row into its backing field, converting the value to String
    ''' by assignment. A column missing from the table makes the indexer throw, and the catch
    ''' returns False, leaving the fields assigned before that column already changed. Callers in
    ''' this class ignore the return value.
    ''' </summary>
    Private Function InternalFill(ByVal pdr As DataRow) As Boolean
        Try
            ' The fallback values in these lines are "1" for warehouse, "000000" for item number
            ' and "Not in File" for the description, and empty text for every other column.
            If pdr("Whse") Is Nothing Then mstrWhse = "1" Else mstrWhse = pdr("Whse")
            If pdr("ItemNum") Is Nothing Then mstrItemNum = "000000" Else mstrItemNum = pdr("ItemNum")
            If pdr("Item") Is Nothing Then mstrItem = "Not in File" Else mstrItem = pdr("Item")
            If pdr("UM1") Is Nothing Then mstrUM1 = "" Else mstrUM1 = pdr("UM1")
            If pdr("UM2") Is Nothing Then mstrUM2 = "" Else mstrUM2 = pdr("UM2")
            If pdr("UM3") Is Nothing Then mstrUM3 = "" Else mstrUM3 = pdr("UM3")
            If pdr("UM4") Is Nothing Then mstrUM4 = "" Else mstrUM4 = pdr("UM4")
            If pdr("U1SS") Is Nothing Then mstrU1SS = "" Else mstrU1SS = pdr("U1SS")
            If pdr("U2SS") Is Nothing Then mstrU2SS = "" Else mstrU2SS = pdr("U2SS")
            If pdr("U3SS") Is Nothing Then mstrU3SS = "" Else mstrU3SS = pdr("U3SS")
            If pdr("U4SS") Is Nothing Then mstrU4SS = "" Else mstrU4SS = pdr("U4SS")
            If pdr("QM1") Is Nothing Then mstrQM1 = "" Else mstrQM1 = pdr("QM1")
            If pdr("QM2") Is Nothing Then mstrQM2 = "" Else mstrQM2 = pdr("QM2")
            If pdr("QM3") Is Nothing Then mstrQM3 = "" Else mstrQM3 = pdr("QM3")
            If pdr("QM4") Is Nothing Then mstrQM4 = "" Else mstrQM4 = pdr("QM4")
            If pdr("UPC1") Is Nothing Then mstrUPC1 = "" Else mstrUPC1 = pdr("UPC1")
            If pdr("UPC2") Is Nothing Then mstrUPC2 = "" Else mstrUPC2 = pdr("UPC2")
            If pdr("UPC3") Is Nothing Then mstrUPC3 = "" Else mstrUPC3 = pdr("UPC3")
            If pdr("UPC4") Is Nothing Then mstrUPC4 = "" Else mstrUPC4 = pdr("UPC4")
            If pdr("RtlPak") Is Nothing Then mstrRtlPak = "" Else mstrRtlPak = pdr("RtlPak")
            If pdr("GuReturn") Is Nothing Then mstrGuReturn = "" Else mstrGuReturn = pdr("GuReturn")
            If pdr("SubItem") Is Nothing Then mstrSubItem = "" Else mstrSubItem = pdr("SubItem")
            If pdr("QOH1") Is Nothing Then mstrQOH1 = "" Else mstrQOH1 = pdr("QOH1")
            If pdr("QOH2") Is Nothing Then mstrQOH2 = "" Else mstrQOH2 = pdr("QOH2")
            If pdr("QOH3") Is Nothing Then mstrQOH3 = "" Else mstrQOH3 = pdr("QOH3")
            If pdr("QOH4") Is Nothing Then mstrQOH4 = "" Else mstrQOH4 = pdr("QOH4")
            If pdr("Status") Is Nothing Then mstrStatus = "" Else mstrStatus = pdr("Status")
            If pdr("StdSell") Is Nothing Then mstrStdSell = "" Else mstrStdSell = pdr("StdSell")
            If pdr("SSUQOH") Is Nothing Then mstrSSUQOH = "" Else mstrSSUQOH = pdr("SSUQOH")
            If pdr("CatNum") Is Nothing Then mstrCatNum = "" Else mstrCatNum = pdr("CatNum")
            If pdr("SCNum") Is Nothing Then mstrSCNum = "" Else mstrSCNum = pdr("SCNum")
            If pdr("PCNum") Is Nothing Then mstrPCNum = "" Else mstrPCNum = pdr("PCNum")
            If pdr("Brand") Is Nothing Then mstrBrand = "" Else mstrBrand = pdr("Brand")
            If pdr("PHNum") Is Nothing Then mstrPHNum = "" Else mstrPHNum = pdr("PHNum")
            If pdr("MnfrNum") Is Nothing Then mstrMnfrNum = "" Else mstrMnfrNum = pdr("MnfrNum")
            If pdr("SubStatus") Is Nothing Then mstrSubStatus = "" Else mstrSubStatus = pdr("SubStatus")
            If pdr("MinQty1") Is Nothing Then mstrMinQty1 = "" Else mstrMinQty1 = pdr("MinQty1")
            If pdr("MinQty2") Is Nothing Then mstrMinQty2 = "" Else mstrMinQty2 = pdr("MinQty2")
            If pdr("MinQty3") Is Nothing Then mstrMinQty3 = "" Else mstrMinQty3 = pdr("MinQty3")
            If pdr("MinQty4") Is Nothing Then mstrMinQty4 = "" Else mstrMinQty4 = pdr("MinQty4")
            If pdr("MinMult1") Is Nothing Then mstrMinMult1 = "" Else mstrMinMult1 = pdr("MinMult1")
            If pdr("MinMult2") Is Nothing Then mstrMinMult2 = "" Else mstrMinMult2 = pdr("MinMult2")
            If pdr("MinMult3") Is Nothing Then mstrMinMult3 = "" Else mstrMinMult3 = pdr("MinMult3")
            If pdr("MinMult4") Is Nothing Then mstrMinMult4 = "" Else mstrMinMult4 = pdr("MinMult4")
            If pdr("MaxAllocQty") Is Nothing Then mstrMaxAllocQty = "" Else mstrMaxAllocQty = pdr("MaxAllocQty")
            If pdr("MaxAllocUnit") Is Nothing Then mstrMaxAllocUnit = "" Else mstrMaxAllocUnit = pdr("MaxAllocUnit")
            If pdr("BkExclude") Is Nothing Then mstrBkExclude = "" Else mstrBkExclude = pdr("BkExclude")
            If pdr("AuthReq") Is Nothing Then mstrAuthReq = "" Else mstrAuthReq = pdr("AuthReq")
            ' These last three columns are tested with IsDBNull, so a database null becomes empty
            ' text instead of reaching the String assignment.
            If IsDBNull(pdr("PreBkOnly")) Then mstrPreBookOnly = "" Else mstrPreBookOnly = pdr("PreBkOnly")
            If IsDBNull(pdr("RtlBkExclude")) Then mstrRtlBkExclude = "" Else mstrRtlBkExclude = pdr("RtlBkExclude")
            If IsDBNull(pdr("U1Retail")) Then mstrU1Retail = "" Else mstrU1Retail = pdr("U1Retail")
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs after InternalFill on the same row and replaces only the retail price for unit 1,
    ''' turning a null into "0.00" so priced loads always show a numeric-looking amount.
    ''' </summary>
    Private Function InternalFillPricing(ByVal pdr As DataRow) As Boolean
        Try
            If IsDBNull(pdr("U1Retail")) Then mstrU1Retail = "0.00" Else mstrU1Retail = pdr("U1Retail")
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns this instance into a placeholder for a code that matched nothing. The DataTable is
    ''' emptied, so IntCount reports 0, and the fields are set from the code alone. It returns True
    ''' unless the reset itself throws, because the return value of InternalFillNew is not checked.
    ''' </summary>
    Public Function LoadNewItem(ByVal pstrBarcode As String) As Boolean
        Try
            ResetDT()
            InternalFillNew(pstrBarcode)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadNewItem " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Uses the barcode as the item number, warehouse "1" and the text "Item Not in File", and
    ''' blanks every other field. mstrU1Retail is not assigned here, so it keeps whatever the
    ''' previous load left in it.
    ''' </summary>
    Private Function InternalFillNew(ByVal pstrBarcode As String) As Boolean
        Try
            mstrWhse = "1"
            mstrItemNum = pstrBarcode
            mstrItem = "Item Not in File"
            mstrUM1 = ""
            mstrUM2 = ""
            mstrUM3 = ""
            mstrUM4 = ""
            mstrU1SS = ""
            mstrU2SS = ""
            mstrU3SS = ""
            mstrU4SS = ""
            mstrQM1 = ""
            mstrQM2 = ""
            mstrQM3 = ""
            mstrQM4 = ""
            mstrUPC1 = ""
            mstrUPC2 = ""
            mstrUPC3 = ""
            mstrUPC4 = ""
            mstrRtlPak = ""
            mstrGuReturn = ""
            mstrSubItem = ""
            mstrQOH1 = ""
            mstrQOH2 = ""
            mstrQOH3 = ""
            mstrQOH4 = ""
            mstrStatus = ""

            mstrStdSell = ""
            mstrSSUQOH = ""
            mstrCatNum = ""
            mstrSCNum = ""
            mstrPCNum = ""
            mstrBrand = ""
            mstrPHNum = ""
            mstrMnfrNum = ""
            mstrSubStatus = ""
            mstrMinQty1 = ""
            mstrMinQty2 = ""
            mstrMinQty3 = ""
            mstrMinQty4 = ""
            mstrMinMult1 = ""
            mstrMinMult2 = ""
            mstrMinMult3 = ""
            mstrMinMult4 = ""
            mstrMaxAllocQty = ""
            mstrMaxAllocUnit = ""
            mstrBkExclude = ""
            mstrAuthReq = ""
            mstrPreBookOnly = ""
            mstrRtlBkExclude = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns a display text of the customer's most recent order line for the item. The text has
    ''' the form "Last Ordered: &lt;entry date&gt; (&lt;quantity&gt;) " and uses only orders with
    ''' status '2'. When no such line exists, the customer history lookup below supplies the answer.
    ''' Any failure gives an empty string and sets mstrError.
    ''' </summary>
    Public Function GetLastOrder(ByVal pstrCustNum As String, ByVal pstrItemNum As String) As String
        Dim lstrSQL As String
        Dim ldt As New DataTable
        Try
            Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conn.Open() 'Open our connection.
                Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                ' date() cuts the stored entry timestamp down to its date part, so the text shows
                ' no time of day. Status '2' and the descending sort with limit 1 keep only the
                ' newest qualifying order.
                lstrSQL = "Select date(O.EntryDt) As LastOrdered, L.Qty As LastQty "
                lstrSQL += " from orderlines L "
                lstrSQL += " Left Join orders O on (O.OrderId = L.OrderID) "
                lstrSQL += " Left Join items I on (I.ItemNum = L.ItemNum) "
                ' The items join adds no column to the result and no condition, so an order line
                ' for an item missing from ITEMS still counts.
                lstrSQL += " where O.custnum = @CustNum and O.Status = '2' and L.ItemNum = @ItemNum "
                lstrSQL += " order by o.EntryDt desc  limit 1 "
                cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                cmd.Parameters.AddWithValue("@CustNum", pstrCustNum)
                cmd.Parameters.AddWithValue("@ItemNum", pstrItemNum)
                Dim l_rdr As SQLiteDataReader = cmd.ExecuteReader
                ldt.Load(l_rdr)
                AddToLog(" Loaded: " & ldt.Rows.Count())
                cmd.Dispose()
                cmd = Nothing
            End Using
            If ldt.Rows.Count > 0 Then
                ' The quantity is joined with & directly from the row object, while the date goes
                ' through ToString; a null quantity gives empty text inside the parentheses.
                Return ("Last Ordered: " & ldt.Rows(0).Item("LastOrdered").ToString & " (" & ldt.Rows(0).Item("LastQty") & ") ")
            Else
                ' The fallback is reached only when the query ran and found no row. An exception
                ' in the first query returns "" and never tries the history table.
                Return GetLastOrderFromPriceFile(pstrCustNum, pstrItemNum)
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : GetLastOrder " & mstrError)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the customer history table instead of orders and reports its last purchase value and
    ''' average quantity in the same "Last Ordered: ... (...)" format. With no history row the text
    ''' is "Last Ordered: Unknown".
    ''' </summary>
    Public Function GetLastOrderFromPriceFile(ByVal pstrCustNum As String, ByVal pstrItemNum As String) As String
        Dim lstrSQL As String
        Dim ldt As New DataTable
        Try
            Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conn.Open() 'Open our connection.
                Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                ' LastPurch is returned as stored, without the date() conversion used for orders,
                ' and AvgQty stands in for the quantity, so the figure shown is an average rather
                ' than one order's quantity.
                lstrSQL = "Select H.LastPurch As LastOrdered, H.AvgQty As LastQty "
                lstrSQL += " from custhist H "
                lstrSQL += " where H.custnum = @CustNum and H.ItemNo = @ItemNum "
                lstrSQL += " order by H.LastPurch desc  limit 1 "
                cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                cmd.Parameters.AddWithValue("@CustNum", pstrCustNum)
                cmd.Parameters.AddWithValue("@ItemNum", pstrItemNum)
                Dim l_rdr As SQLiteDataReader = cmd.ExecuteReader
                ldt.Load(l_rdr)
                AddToLog(" Loaded: " & ldt.Rows.Count())
                cmd.Dispose()
                cmd = Nothing
            End Using
            If ldt.Rows.Count > 0 Then
                Return ("Last Ordered: " & ldt.Rows(0).Item("LastOrdered").ToString & " (" & ldt.Rows(0).Item("LastQty") & ") ")
            Else
                ' A fixed text instead of an empty string, so callers can tell "no history" from a
                ' failed query, which returns "".
                Return "Last Ordered: Unknown"
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : GetLastOrder " & mstrError)
            ' The log tag repeats the name GetLastOrder, so log entries from this method and from
            ' GetLastOrder cannot be told apart by the tag alone.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads an item by exact item number. When the multiple-warehouse setting is on, the lookup is
    ''' limited to the warehouse of the currently selected order through LoadWhseItem. Otherwise any
    ''' warehouse's row with that number may be taken.
    ''' </summary>
    Public Function LoadItem(ByVal pstrItemNum As String) As Boolean
        Try
            ' ObjSettings.ObjSelOrder must be set when the multiple-warehouse setting is on; if it
            ' is not, reading StrWhse throws and the catch returns False.
            If ObjSettings.BlnMultipleWarehouse Then
                Return LoadWhseItem(ObjSettings.ObjSelOrder.StrWhse, pstrItemNum)
            Else
                ResetDT()
                'Create the Command.
                Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                    conn.Open() 'Open our connection.
                    Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                    ' The item number is bound as given, so "123" and "000123" are different
                    ' lookups. The barcode search relies on this when it pads short codes to six
                    ' digits before calling here.
                    Dim lstrSQL As String = "Select * from ITEMS WHERE ItemNum = @ItemNum "
                    cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                    cmd.Parameters.AddWithValue("@ItemNum", pstrItemNum)
                    Dim l_rdr As SQLiteDataReader = cmd.ExecuteReader
                    mdt.Load(l_rdr) 'Load the table
                    AddToLog(" Loaded: " & mdt.Rows.Count())
                    ' Reading Rows(0) on an empty result throws, so a missing item ends in the
                    ' catch with False and a logged message, before the count test below is
                    ' reached. With several rows, only the first is copied into the fields.
                    InternalFill(mdt.Rows(0))
                    cmd.Dispose()
                End Using
                If mdt.Rows.Count > 0 Then Return True Else Return False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItem " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as the single-warehouse branch of LoadItem, but the row must match both warehouse and
    ''' item number.
    ''' </summary>
    Private Function LoadWhseItem(ByVal pstrWhse As String, ByVal pstrItemNum As String) As Boolean

        Try
            ResetDT()
            'Create the Command.
            Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conn.Open() 'Open our connection.
                Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                Dim lstrSQL As String = "Select * from ITEMS WHERE Whse = @Whse and ItemNum = @ItemNum "
                cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                cmd.Parameters.AddWithValue("@Whse", pstrWhse)
                cmd.Parameters.AddWithValue("@ItemNum", pstrItemNum)
                Dim l_rdr As SQLiteDataReader = cmd.ExecuteReader
                mdt.Load(l_rdr) 'Load the table
                ' The fill happens before the log line, so when no row matches, Rows(0) throws and
                ' no " Loaded:" entry is written; the catch logs the failure instead.
                InternalFill(mdt.Rows(0))
                AddToLog(" Loaded: " & mdt.Rows.Count())
                cmd.Dispose()
                cmd = Nothing
            End Using
            If mdt.Rows.Count > 0 Then Return True Else Return False
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadWhseItem " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Resolves a scanned code to an item number through SCANS, then loads that item with LoadItem,
    ''' so the multiple-warehouse rule applies here as well. It returns False when no scan row
    ''' matches or the stored item number is blank.
    ''' </summary>
    Public Function LoadItemFromScan(ByVal pstrUPC As String) As Boolean
        Dim lstrItem As String = ""
        Dim lstrSQL As String
        Try
            Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conn.Open() 'Open our connection.
                Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                lstrSQL = "Select ItemNum from SCANS WHERE UPC = @UPC "
                cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                ' SCANS codes are matched against the input padded with spaces to 15 characters,
                ' so "12345" is looked up as "12345" followed by ten spaces. An input longer than
                ' 15 characters is not padded.
                cmd.Parameters.AddWithValue("@UPC", pstrUPC.PadRight(15, " "))
                lstrItem = cmd.ExecuteScalar
                ' Only a trimmed 12-character code that found nothing gets a second try: a LIKE
                ' prefix search on the trimmed code plus "%", which matches any stored code that
                ' starts with those 12 characters. The first match returned by ExecuteScalar wins
                ' when several qualify.
                If pstrUPC.Trim.Length = 12 AndAlso lstrItem Is Nothing Then 'Search the front 11
                    lstrSQL = "Select ItemNum from SCANS WHERE UPC like @UPC "
                    cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@UPC", pstrUPC.Trim & "%")
                    lstrItem = cmd.ExecuteScalar
                End If
                cmd.Dispose()
                cmd = Nothing
            End Using
            ' ExecuteScalar yields Nothing when no row exists, which is tested first so that Trim
            ' is never called on Nothing.
            If lstrItem Is Nothing Then
                Return False
            ElseIf lstrItem.Trim.Length > 0 Then
                Return LoadItem(lstrItem)
            Else
                Return False
            End If

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItem " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Identical scan resolution to LoadItemFromScan, but the found item is loaded with the
    ''' customer's price row through LoadItemWithPricing. That call ignores the multiple-warehouse
    ''' setting and converts both the customer number and the item number from text to Integer.
    ''' </summary>
    Public Function LoadItemFromScanWithPricing(ByVal pstrCustNum As String, ByVal pstrUPC As String) As Boolean
        Dim lstrItem As String = ""
        Dim lstrSQL As String
        Try
            Using conn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conn.Open() 'Open our connection.
                Dim cmd As SQLiteCommand = conn.CreateCommand 'Start a New Command
                lstrSQL = "Select ItemNum from SCANS WHERE UPC = @UPC "
                cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                cmd.Parameters.AddWithValue("@UPC", pstrUPC.PadRight(15, " "))
                lstrItem = cmd.ExecuteScalar
                If pstrUPC.Trim.Length = 12 AndAlso lstrItem Is Nothing Then 'Search the front 11
                    lstrSQL = "Select ItemNum from SCANS WHERE UPC like @UPC "
                    cmd.CommandText = lstrSQL 'Build out the sql statement for the row. Select all rows 
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@UPC", pstrUPC.Trim & "%")
                    lstrItem = cmd.ExecuteScalar
                End If
                cmd.Dispose()
                cmd = Nothing
            End Using
            If lstrItem Is Nothing Then
                Return False
            ElseIf lstrItem.Trim.Length > 0 Then
                ' Leading zeros are lost in the Integer conversion of the found item number, for
                ' example "000123" becomes 123 in the query.
                Return LoadItemWithPricing(pstrCustNum, lstrItem)
            Else
                Return False
            End If

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItem " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Decides which sales unit an order line should default to, given a proposed unit 1 to 4. When
    ''' the item's pricing unit equals the proposed unit, the empty If branch falls through and 0 is
    ''' returned. Otherwise the unit is returned when the selected order's type is 1, or when that
    ''' unit's sell flag is "Y". Any other input gives 0. Example: unit 2 with StdSell "1", order
    ''' type 3 and U2SS "Y" returns 2; the same with StdSell "2" returns 0.
    ''' </summary>
    Public Function DetermineSalesOrderUnit(ByVal pintDefUnit As Integer) As Integer
        Try
            Select Case pintDefUnit
                Case 1
                    ' The empty branch for a match on the pricing unit is deliberate control flow:
                    ' it skips both ElseIf tests and falls through to the final Return 0.
                    If StrStdSell = 1 Then 'Pricing is unit 1
                    ElseIf ObjSettings.ObjSelOrder.IntType = 1 Then
                        Return 1
                    ElseIf mstrU1SS = "Y" Then
                        Return 1
                    End If
                Case 2
                    If StrStdSell = 2 Then 'Pricing is unit 2
                    ElseIf ObjSettings.ObjSelOrder.IntType = 1 Then
                        Return 2
                    ElseIf mstrU2SS = "Y" Then
                        Return 2
                    End If
                Case 3
                    If StrStdSell = 3 Then 'Pricing is unit 3
                    ElseIf ObjSettings.ObjSelOrder.IntType = 1 Then
                        Return 3
                    ElseIf mstrU3SS = "Y" Then
                        Return 3
                    End If
                Case 4
                    If StrStdSell = 4 Then 'Pricing is unit 4
                    ElseIf ObjSettings.ObjSelOrder.IntType = 1 Then
                        Return 4
                    ElseIf mstrU4SS = "Y" Then
                        Return 4
                    End If
                ' Units outside 1 to 4 return 0 at once, so 0 is the single "no unit" answer for
                ' every path.
                Case Else
                    Return 0
            End Select
            ' Reached when the proposed unit is the pricing unit, or when the order type is not 1
            ' and the unit's sell flag is not "Y".
            Return 0
        Catch ex As Exception
            ' A failed numeric comparison of StdSell, or a missing selected order, lands here and
            ' also yields 0, so callers cannot tell an error from "no unit".
            mstrError = ex.Message
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Finds an item for a raw scanned barcode by trying rewritten forms of it, chosen by trimmed
    ''' length, in a fixed order. On the first hit it returns the loaded item number followed by a
    ''' case tag, such as "000123-Case 1b-Len&lt;6-ZFInItem", and this instance holds that item.
    ''' When nothing matches, it returns "New Item-Case x" and, if the setting allows, turns this
    ''' instance into a placeholder. Length 10 instead returns an empty string on a miss, and any
    ''' exception returns the exception text.
    ''' </summary>
    Public Function FindViaCALRODORLogic(ByVal tstrBarcode As String, Optional ByVal pstrBCType As String = "None") As String
        Dim lstrBuild As String = ""
        'Cases for each barcode length are defined in a comment below for each case. 
        Try
            ' Makes sure the shared item and scan collections exist before searching, creating
            ' them on first use, so other code that reads them after a scan finds objects rather
            ' than Nothing.
            If ObjSettings.ObjItems Is Nothing Then ObjSettings.ObjItems = New ClsSQLItems
            If ObjSettings.ObjScans Is Nothing Then ObjSettings.ObjScans = New ClsDEPUpcs
            Dim lstrOriginal As String = tstrBarcode
            ' Leading and trailing spaces are removed first, and lstrOriginal keeps this trimmed
            ' form. Every branch restores the working code from it before trying the next rewrite.
            tstrBarcode = tstrBarcode.Trim
            lstrOriginal = tstrBarcode
            Dim lobjItem As ClsSQLItem = New ClsSQLItem
            Dim lobjUPC As ClsDEPUpc = New ClsDEPUpc
            ' Short codes are first tried as a complete scan code. Then they are left-padded with
            ' zeros to six characters and tried as an item number, so "123" becomes "000123". On a
            ' miss the working code returns to "123", and the placeholder path below uses that
            ' form.
            If tstrBarcode.Length < 6 Then
                'Case 1 : < 6 : Check ZF = Exact in Scan (1a) -> ZF in Item File (1b)  
                If LoadItemFromScan(tstrBarcode) Then
                    lstrBuild = mstrItemNum & "-Case 1a-Len<6-ExactInScan" : Return lstrBuild
                Else
                    tstrBarcode = tstrBarcode.PadLeft(6, "0") 'Add zeros to the front
                    If LoadItem(tstrBarcode) Then
                        lstrBuild = mstrItemNum & "-Case 1b-Len<6-ZFInItem" : Return lstrBuild
                    Else
                        tstrBarcode = lstrOriginal
                    End If
                End If
            Else
                'Case 2: Exact match found in Items or Scans
                If tstrBarcode.Length = 6 Then 'Case 2, 6 Digits.

                    ' For six characters the item file is searched before the scan file, so a
                    ' six-digit code that is both an item number and someone's scan code resolves
                    ' to the item with that number.
                    If LoadItem(tstrBarcode) Then 'Case 2a, Exact in items, 5k items tops, find this first.
                        lstrBuild = mstrItemNum & "-Case 6a-ExactItem" : Return lstrBuild
                    ElseIf LoadItemFromScan(tstrBarcode) Then
                        lstrBuild = mstrItemNum & "-Case 6b-ExactScan" : Return lstrBuild
                    End If

                ElseIf LoadItemFromScan(tstrBarcode) Then 'Case 2b, Exact in Scans, 15k max scans
                    ' Reached only for lengths above six: an exact SCANS match ends the search
                    ' before any rewriting is tried.
                    lstrBuild = mstrItemNum & "-Case 2a-Len<>6-ExactScan" : Return lstrBuild
                End If
                'Case 3: Any Length not found then check for 6 position truncation. 
                Select Case tstrBarcode.Length
                    ' A six-character code that matched neither file gets expansion attempts only
                    ' when the BlnCDREAN8enabled setting is on. Otherwise it falls straight
                    ' through to the placeholder path.
                    Case 6 'Case 3: 6 Digits.


                        ' The chain runs: result of ExpandUPC, then that result with
                        ' CalculateCheckDigit applied, then characters 2 to 11 of the check-digit
                        ' form. Each step runs only if the one before found nothing, and an empty
                        ' result from a helper skips the remaining steps.
                        If ObjSettings.BlnCDREAN8enabled Then
                            'Expand to 11, add check digit, drop last digit.
                            tstrBarcode = ExpandUPC(tstrBarcode)
                            If tstrBarcode.Length > 0 Then
                                If LoadItemFromScan(tstrBarcode) Then 'Case 3c, Found Expanded in Scans Expand 6 to 11
                                    lstrBuild = mstrItemNum & "-Case 6c-ExpandTo11" : Return lstrBuild
                                Else
                                    ' The check-digit form must be at least 11 characters long,
                                    ' because the next step takes Substring(1, 10); a shorter
                                    ' result throws and the catch returns the exception text
                                    ' instead of a case tag.
                                    tstrBarcode = CalculateCheckDigit(tstrBarcode)
                                    If tstrBarcode.Length > 0 Then
                                        If LoadItemFromScan(tstrBarcode) Then  'Case 3d, ShadowUPC, add CD to 11 to get 12
                                            lstrBuild = mstrItemNum & "-Case 6d-AddChkTo12" : Return lstrBuild
                                        Else
                                            tstrBarcode = tstrBarcode.Substring(1, 10)
                                            If tstrBarcode.Length > 0 Then
                                                If LoadItemFromScan(tstrBarcode) Then  'Case 3d, Shadowupc, Inner 10 of 11 bytes
                                                    lstrBuild = mstrItemNum & "-Case 6e-12Inner10" : Return lstrBuild
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Restores the trimmed original so that, on a miss, the placeholder
                            ' receives the scanned code rather than an expanded form.
                            tstrBarcode = lstrOriginal
                        End If
                    ' Eight-character codes first get a type-specific attempt chosen by the
                    ' optional barcode type, compared in upper case, so the default "None" matches
                    ' the "NONE" branch. Every type then continues into the shared expansion steps
                    ' below unless an attempt returns first.
                    Case 8
                        Select Case pstrBCType.ToUpper
                            Case "EAN8", "EAN-8"
                                If ObjSettings.BlnCDREAN8enabled Then
                                    ' When the seventh character is "0", the first six characters
                                    ' are tried as an item number; "12345607" becomes "123456". An
                                    ' EAN-8 code with a non-zero seventh character ends the search
                                    ' at once with the new-item result, skipping the shared steps
                                    ' below.
                                    If tstrBarcode.Substring(6, 1) = "0" Then
                                        tstrBarcode = tstrBarcode.Substring(0, 6)
                                        If LoadItem(tstrBarcode) Then
                                            lstrBuild = mstrItemNum & "-Case 8a-EAN8-7th=0-DropLast2" : Return lstrBuild
                                        End If
                                    Else
                                        ' This early exit passes the full trimmed eight characters
                                        ' to LoadNewItem when the setting allows placeholders.
                                        tstrBarcode = lstrOriginal
                                        If ObjSettings.BlnAddItemsNotInFile Then
                                            LoadNewItem(tstrBarcode)
                                        End If
                                        lstrBuild = "New Item-Case x" : Return lstrBuild
                                    End If
                                End If
                            ' UPCE gets no type-specific attempt and continues straight to the
                            ' shared eight-character steps.
                            Case "UPCE"
                            Case "NONE"
                                ' Same seventh-character test as the EAN-8 branch, but a non-zero
                                ' seventh character simply moves on to the shared steps instead of
                                ' ending the search.
                                If ObjSettings.BlnCDREAN8enabled Then
                                    If tstrBarcode.Substring(6, 1) = "0" Then
                                        tstrBarcode = tstrBarcode.Substring(0, 6)
                                        If LoadItem(tstrBarcode) Then
                                            lstrBuild = mstrItemNum & "-case 8b-NONE-7=0-Drop2" : Return lstrBuild
                                        End If
                                    End If
                                End If
                        End Select
                        '8: Expand inner 6-11, add check digit 12, inner 10 of 12 bytes
                        tstrBarcode = lstrOriginal.Substring(1, 6)
                        ' Characters 2 to 7 of the eight are run through ExpandUPC, then the
                        ' check-digit form and its inner ten characters are tried. The inner-ten
                        ' step runs even if CalculateCheckDigit returned nothing, in which case
                        ' Substring throws and the exception text is returned.
                        tstrBarcode = ExpandUPC(tstrBarcode)
                        If tstrBarcode.Length > 0 Then
                            If LoadItemFromScan(tstrBarcode) Then
                                lstrBuild = mstrItemNum & "-Case 8c-ExpandInner6to11" : Return lstrBuild
                            Else
                                tstrBarcode = CalculateCheckDigit(tstrBarcode)
                                If tstrBarcode.Length > 0 Then
                                    If LoadItemFromScan(tstrBarcode) Then
                                        lstrBuild = mstrItemNum & "-Case 8d-AddChkTo12" : Return lstrBuild
                                    End If
                                End If
                                tstrBarcode = tstrBarcode.Substring(1, 10)
                                If tstrBarcode.Length > 0 Then
                                    If LoadItemFromScan(tstrBarcode) Then
                                        lstrBuild = mstrItemNum & "-Case 8e-X12ToInner10" : Return lstrBuild
                                    End If
                                End If
                            End If
                        End If
                        tstrBarcode = lstrOriginal
                        ' After the expansions fail, characters 2 to 7 are tried unchanged as a
                        ' scan code, and then characters 1 to 6; "12345678" gives "234567" and
                        ' then "123456".
                        tstrBarcode = lstrOriginal.Substring(1, 6)
                        If LoadItemFromScan(tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 8f-Inner6UPC" : Return lstrBuild
                        End If
                        tstrBarcode = lstrOriginal
                        tstrBarcode = tstrBarcode.Substring(0, 6)
                        If LoadItemFromScan(tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 8g-First6UPC" : Return lstrBuild
                        End If
                        tstrBarcode = lstrOriginal
                    ' Ten characters get a leading "0" to make eleven, and then
                    ' CalculateCheckDigit is applied to that form before the scan lookup.
                    Case 10
                        '10: Add 0 to Front, calc check digit, ShadowUPC add chk to 12
                        tstrBarcode = "0" & tstrBarcode
                        tstrBarcode = CalculateCheckDigit(tstrBarcode)
                        If tstrBarcode.Length > 0 Then
                            If LoadItemFromScan(tstrBarcode) Then
                                lstrBuild = mstrItemNum & "-Case 10a-Add0andChkTo12" : Return lstrBuild
                            End If
                        End If
                        ' Ten-character codes return here. A miss therefore yields an empty string
                        ' rather than "New Item-Case x", and never creates a placeholder.
                        Return lstrBuild
                    ' Eleven characters are first tried without the last character, then, on a
                    ' miss, with CalculateCheckDigit applied to the full eleven.
                    Case 11
                        '11: Drop last digit, Add check digit UPC-E
                        tstrBarcode = tstrBarcode.Substring(0, 10)
                        If LoadItemFromScan(tstrBarcode) Then 'Case 3d, UPCE, drop last position
                            lstrBuild = mstrItemNum & "-Case 11a-DropRightTo10" : Return lstrBuild
                        Else
                            tstrBarcode = lstrOriginal
                            tstrBarcode = CalculateCheckDigit(tstrBarcode)
                            If tstrBarcode.Length > 0 Then
                                If LoadItemFromScan(tstrBarcode) Then  'Case 3d, ShadowUP, add CD to 11 to get 12
                                    lstrBuild = mstrItemNum & "-Case 11b-AddCheckTo12" : Return lstrBuild
                                End If
                            End If
                        End If
                        tstrBarcode = lstrOriginal
                    ' For "012345678905" the tries are "1234567890" (characters 2 to 11), then
                    ' "01234567890" (first 11), then "00012345678905". The 14-character form still
                    ' fits the 15-character padding used by the scan lookup.
                    Case 12
                        '12: Inner 10, 1st 11, Add 00 to front
                        tstrBarcode = tstrBarcode.Substring(1, 10)
                        If LoadItemFromScan(tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 12a-Inside10" : Return lstrBuild
                        Else
                            tstrBarcode = lstrOriginal.Substring(0, 11)
                            If LoadItemFromScan(tstrBarcode) Then
                                lstrBuild = mstrItemNum & "-Case 12b-First11" : Return lstrBuild
                            Else
                                ' The last of the twelve-character rewrites adds two zeros to the
                                ' front of the trimmed original, not of the inner form tried just
                                ' before.
                                tstrBarcode = "00" & lstrOriginal
                                If LoadItemFromScan(tstrBarcode) Then
                                    lstrBuild = mstrItemNum & "-Case 12c-Add00ToFront" : Return lstrBuild
                                End If
                            End If
                        End If
                        tstrBarcode = lstrOriginal
                    ' Substring(2, 11) keeps characters 3 to 13, which are the last eleven of a
                    ' 13-character code; the 14-character case uses a start of 3 for the same
                    ' effect.
                    Case 13
                        '13: Last 11, 
                        tstrBarcode = tstrBarcode.Substring(2, 11)
                        If LoadItemFromScan(tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 13a-Last11" : Return lstrBuild
                        End If
                        tstrBarcode = lstrOriginal
                    ' This branch does not restore the original afterwards, so on a miss the
                    ' placeholder below receives the last eleven characters rather than all
                    ' fourteen.
                    Case 14
                        '14: Last 11, 
                        tstrBarcode = tstrBarcode.Substring(3, 11)
                        If LoadItemFromScan(tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 14a-Last11" : Return lstrBuild
                        End If
                End Select
            End If
            ' Every remaining miss ends here, including lengths with no rewrite rule such as 7, 9
            ' or more than 14. Without the add-items setting, the fields keep whatever item this
            ' instance held before the search, since failed lookups do not change them.
            If ObjSettings.BlnAddItemsNotInFile Then
                LoadNewItem(tstrBarcode)
            End If
            ' The same text is returned whether or not a placeholder was created, so callers must
            ' check the setting or the fields to know which happened.
            lstrBuild = "New Item-Case x" : Return lstrBuild
        Catch ex As Exception
            ' The exception text itself is returned, so callers should treat a result without a
            ' "-Case" tag, other than the new-item text, as an error message.
            mstrError = ex.Message
            Return mstrError
        End Try
    End Function


    ''' <summary>
    ''' Same sequence as FindViaCALRODORLogic, but every lookup goes through the customer price
    ''' join. The placeholder path still uses LoadNewItem, which sets no pricing.
    ''' </summary>
    Public Function FindViaCALRODORLogicWithPricing(ByVal pstrCustNum As String, ByVal tstrBarcode As String, Optional ByVal pstrBCType As String = "None") As String
        ' Same sequence and case tags as FindViaCALRODORLogic, but each hit loads the item with
        ' its price row for the customer given. The customer number is a string here and is
        ' converted to Integer wherever LoadItemWithPricing is called.
        Dim lstrBuild As String = ""
        'Cases for each barcode length are defined in a comment below for each case. 
        Try
            ' Same lazy creation of the shared collections as the unpriced search, so either
            ' search may be the first to run.
            If ObjSettings.ObjItems Is Nothing Then ObjSettings.ObjItems = New ClsSQLItems
            If ObjSettings.ObjScans Is Nothing Then ObjSettings.ObjScans = New ClsDEPUpcs
            Dim lstrOriginal As String = tstrBarcode
            tstrBarcode = tstrBarcode.Trim
            lstrOriginal = tstrBarcode
            Dim lobjItem As ClsSQLItem = New ClsSQLItem
            Dim lobjUPC As ClsDEPUpc = New ClsDEPUpc
            If tstrBarcode.Length < 6 Then
                'Case 1 : < 6 : Check ZF = Exact in Scan (1a) -> ZF in Item File (1b)  
                If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                    lstrBuild = mstrItemNum & "-Case 1a-Len<6-ExactInScan" : Return lstrBuild
                Else
                    tstrBarcode = tstrBarcode.PadLeft(6, "0") 'Add zeros to the front
                    ' The zero-padded six-character form loses its leading zeros again in the
                    ' Integer conversion for LoadItemWithPricing, so "000123" is matched as 123.
                    If LoadItemWithPricing(pstrCustNum, tstrBarcode) Then
                        lstrBuild = mstrItemNum & "-Case 1b-Len<6-ZFInItem" : Return lstrBuild
                    Else
                        tstrBarcode = lstrOriginal
                    End If
                End If
            Else
                'Case 2: Exact match found in Items or Scans
                If tstrBarcode.Length = 6 Then 'Case 2, 6 Digits.

                    ' The priced item lookup ignores the multiple-warehouse setting, unlike
                    ' LoadItem in the unpriced search, so with several warehouses the first
                    ' matching item row is used.
                    If LoadItemWithPricing(pstrCustNum, tstrBarcode) Then 'Case 2a, Exact in items, 5k items tops, find this first.
                        lstrBuild = mstrItemNum & "-Case 6a-ExactItem" : Return lstrBuild
                    ElseIf LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                        lstrBuild = mstrItemNum & "-Case 6b-ExactScan" : Return lstrBuild
                    End If

                ElseIf LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then 'Case 2b, Exact in Scans, 15k max scans
                    lstrBuild = mstrItemNum & "-Case 2a-Len<>6-ExactScan" : Return lstrBuild
                End If
                'Case 3: Any Length not found then check for 6 position truncation. 
                Select Case tstrBarcode.Length
                    Case 6 'Case 3: 6 Digits.


                        If ObjSettings.BlnCDREAN8enabled Then
                            'Expand to 11, add check digit, drop last digit.
                            tstrBarcode = ExpandUPC(tstrBarcode)
                            If tstrBarcode.Length > 0 Then
                                If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then 'Case 3c, Found Expanded in Scans Expand 6 to 11
                                    lstrBuild = mstrItemNum & "-Case 6c-ExpandTo11" : Return lstrBuild
                                Else
                                    tstrBarcode = CalculateCheckDigit(tstrBarcode)
                                    If tstrBarcode.Length > 0 Then
                                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then  'Case 3d, ShadowUPC, add CD to 11 to get 12
                                            lstrBuild = mstrItemNum & "-Case 6d-AddChkTo12" : Return lstrBuild
                                        Else
                                            tstrBarcode = tstrBarcode.Substring(1, 10)
                                            If tstrBarcode.Length > 0 Then
                                                If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then  'Case 3d, Shadowupc, Inner 10 of 11 bytes
                                                    lstrBuild = mstrItemNum & "-Case 6e-12Inner10" : Return lstrBuild
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            tstrBarcode = lstrOriginal
                        End If
                    Case 8
                        Select Case pstrBCType.ToUpper
                            Case "EAN8", "EAN-8"
                                If ObjSettings.BlnCDREAN8enabled Then
                                    If tstrBarcode.Substring(6, 1) = "0" Then
                                        tstrBarcode = tstrBarcode.Substring(0, 6)
                                        ' The six characters are converted to an Integer for the
                                        ' priced lookup, so a non-numeric prefix throws at the
                                        ' call and the catch returns the exception text.
                                        If LoadItemWithPricing(pstrCustNum, tstrBarcode) Then
                                            lstrBuild = mstrItemNum & "-Case 8a-EAN8-7th=0-DropLast2" : Return lstrBuild
                                        End If
                                    Else
                                        tstrBarcode = lstrOriginal
                                        If ObjSettings.BlnAddItemsNotInFile Then
                                            LoadNewItem(tstrBarcode)
                                        End If
                                        lstrBuild = "New Item-Case x" : Return lstrBuild
                                    End If
                                End If
                            Case "UPCE"
                            Case "NONE"
                                If ObjSettings.BlnCDREAN8enabled Then
                                    If tstrBarcode.Substring(6, 1) = "0" Then
                                        tstrBarcode = tstrBarcode.Substring(0, 6)
                                        If LoadItemWithPricing(pstrCustNum, tstrBarcode) Then
                                            lstrBuild = mstrItemNum & "-case 8b-NONE-7=0-Drop2" : Return lstrBuild
                                        End If
                                    End If
                                End If
                        End Select
                        '8: Expand inner 6-11, add check digit 12, inner 10 of 12 bytes
                        tstrBarcode = lstrOriginal.Substring(1, 6)
                        tstrBarcode = ExpandUPC(tstrBarcode)
                        If tstrBarcode.Length > 0 Then
                            If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                                lstrBuild = mstrItemNum & "-Case 8c-ExpandInner6to11" : Return lstrBuild
                            Else
                                tstrBarcode = CalculateCheckDigit(tstrBarcode)
                                If tstrBarcode.Length > 0 Then
                                    If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                                        lstrBuild = mstrItemNum & "-Case 8d-AddChkTo12" : Return lstrBuild
                                    End If
                                End If
                                tstrBarcode = tstrBarcode.Substring(1, 10)
                                If tstrBarcode.Length > 0 Then
                                    If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                                        lstrBuild = mstrItemNum & "-Case 8e-X12ToInner10" : Return lstrBuild
                                    End If
                                End If
                            End If
                        End If
                        tstrBarcode = lstrOriginal
                        tstrBarcode = lstrOriginal.Substring(1, 6)
                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 8f-Inner6UPC" : Return lstrBuild
                        End If
                        tstrBarcode = lstrOriginal
                        tstrBarcode = tstrBarcode.Substring(0, 6)
                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 8g-First6UPC" : Return lstrBuild
                        End If
                        tstrBarcode = lstrOriginal
                    ' As in the unpriced search, ten-character codes end here and return an empty
                    ' string on a miss, without a placeholder.
                    Case 10
                        '10: Add 0 to Front, calc check digit, ShadowUPC add chk to 12
                        tstrBarcode = "0" & tstrBarcode
                        tstrBarcode = CalculateCheckDigit(tstrBarcode)
                        If tstrBarcode.Length > 0 Then
                            If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                                lstrBuild = mstrItemNum & "-Case 10a-Add0andChkTo12" : Return lstrBuild
                            End If
                        End If
                        Return lstrBuild
                    Case 11
                        '11: Drop last digit, Add check digit UPC-E
                        tstrBarcode = tstrBarcode.Substring(0, 10)
                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then 'Case 3d, UPCE, drop last position
                            lstrBuild = mstrItemNum & "-Case 11a-DropRightTo10" : Return lstrBuild
                        Else
                            tstrBarcode = lstrOriginal
                            tstrBarcode = CalculateCheckDigit(tstrBarcode)
                            If tstrBarcode.Length > 0 Then
                                If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then  'Case 3d, ShadowUP, add CD to 11 to get 12
                                    lstrBuild = mstrItemNum & "-Case 11b-AddCheckTo12" : Return lstrBuild
                                End If
                            End If
                        End If
                        tstrBarcode = lstrOriginal
                    Case 12
                        '12: Inner 10, 1st 11, Add 00 to front
                        tstrBarcode = tstrBarcode.Substring(1, 10)
                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 12a-Inside10" : Return lstrBuild
                        Else
                            tstrBarcode = lstrOriginal.Substring(0, 11)
                            If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                                lstrBuild = mstrItemNum & "-Case 12b-First11" : Return lstrBuild
                            Else
                                tstrBarcode = "00" & lstrOriginal
                                If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                                    lstrBuild = mstrItemNum & "-Case 12c-Add00ToFront" : Return lstrBuild
                                End If
                            End If
                        End If
                        tstrBarcode = lstrOriginal
                    Case 13
                        '13: Last 11, 
                        tstrBarcode = tstrBarcode.Substring(2, 11)
                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 13a-Last11" : Return lstrBuild
                        End If
                        tstrBarcode = lstrOriginal
                    Case 14
                        '14: Last 11, 
                        tstrBarcode = tstrBarcode.Substring(3, 11)
                        If LoadItemFromScanWithPricing(pstrCustNum, tstrBarcode) Then
                            lstrBuild = mstrItemNum & "-Case 14a-Last11" : Return lstrBuild
                        End If
                End Select
            End If
            ' Placeholders created on a miss come from LoadNewItem, so they carry no customer
            ' price and keep the previous item's U1Retail value.
            If ObjSettings.BlnAddItemsNotInFile Then
                LoadNewItem(tstrBarcode)
            End If
            lstrBuild = "New Item-Case x" : Return lstrBuild
        Catch ex As Exception
            ' Errors come back as the exception text, just as in the unpriced search.
            mstrError = ex.Message
            Return mstrError
        End Try
    End Function
End Class
