''' <summary>
''' Manages the lines of the currently selected order in a SQLite OrderLines table and formats them
''' into a fixed-width detail record. Every write method opens its own connection from
''' ObjSettings.ObjDatabase.StrConn and keys rows by ObjSettings.ObjSelOrder.IntOrderID, so the
''' selected order must be set before any call. LoadLines or LoadLinesByOrderID fill the shared
''' DataTable mdt from SOLinesGrid. IntCount, ObjSelLine and CreateDetailRecord then read that
''' table, and CreateDetailRecord passes each field through the private Validate functions. Methods
''' report failure by returning False or an "ERROR: " string, leave the message in StrError, and
''' keep a running text log in StrLog.
''' </summary>
Public Class ClsSQLOrderLines
    ''' <summary>
    ''' Holds the last failure message. Methods overwrite it rather than append, so it reflects only
    ''' the most recent error, and success does not clear it.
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
    ''' Accumulated diagnostic text, one message per line; it grows until ClearLog resets it.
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
    ''' <summary>
    ''' Empties the log. It returns False only if the assignment throws, which leaves the message in
    ''' StrError.
    ''' </summary>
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
    ''' Appends the message followed by a CRLF. The parameter is untyped, so the concatenation
    ''' converts any value to text.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Each construction starts a fresh log and bumps the shared instance counter that DebugPrint
    ''' reports. An exception here is logged and not rethrown, so construction always completes.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsSQLOrderLines : New.")
            ObjSettings.intOrdLinesInstance += 1
        Catch ex As Exception
            AddToLog("***" + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the cached table and drops the reference. A later read of Dt builds a new empty
    ''' DataTable, so the object stays usable after Cleanup.
    ''' </summary>
    Public Sub Cleanup()
        Try
            If Not mdt Is Nothing Then
                mdt.Dispose()
                mdt = Nothing
            End If
        Catch ex As Exception
            AddToLog("***" + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shared line table. The Load methods fill it, IntCount, ObjSelLine and CreateDetailRecord
    ''' read it, and Cleanup disposes it.
    ''' </summary>
    Private mdt As DataTable
    ''' <summary>
    ''' Creates an empty table on first read, so the getter never returns Nothing. Assigning Nothing
    ''' through the setter is undone on the next read.
    ''' </summary>
    Public Property Dt() As DataTable
        Get
            If mdt Is Nothing Then
                mdt = New DataTable
            End If
            Dt = mdt
        End Get
        Set(value As DataTable)
            mdt = value
        End Set
    End Property
    Private mintCount As Integer = 0
    ''' <summary>
    ''' Reads through Dt rather than mdt, so before any load it creates an empty table and returns 0
    ''' instead of failing.
    ''' </summary>
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                IntCount = Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                IntCount = 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Discards the previous table without disposing it and installs a new one with no rows and no
    ''' columns, so DataTable.Load can define the columns from the reader.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If Not mdt Is Nothing Then
                mdt = Nothing
            End If
            mdt = New DataTable()
            ResetDT = True
        Catch ex As Exception
            AddToLog(ex.Message)
            ResetDT = False
        End Try
    End Function
    ''' <summary>
    ''' Adds one untyped column per comma-separated name, so "A,B,C" gives three columns. Names are
    ''' not trimmed, so "A, B" creates a column named " B". A duplicate name makes Columns.Add
    ''' throw, which is logged and returns False, and the columns added before it stay in place. mdt
    ''' must already exist, or the null reference lands in the same handler.
    ''' </summary>
    Private Function LoadColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim ar As String()
            ar = pstrColumns.Split(",")
            For i As Integer = 0 To ar.Length - 1
                mdt.Columns.Add(ar(i))
            Next
            LoadColumns = True
        Catch ex As Exception
            AddToLog(ex.Message)
            LoadColumns = False
        End Try
    End Function
    Private mstrProblemCount As String = ""
    Private mintProblemCount As Integer = 0
    Private mintOrderID As Integer = 0
    Private mstrLineNum As String = ""
    Private mstrWhse As String = ""
    Private mstrItem As String = ""
    Private mstrUnit As String = ""
    Private mstrQty As String = ""
    Private mstrUM As String = ""
    Private mstrItemDesc As String = ""
    Private mstrRtlPak As String = ""
    Private mstrPrice As String = ""
    Private mstrCR As String = ""
    Private mstrOverride As String = ""
    Private mcurExtended As Single = 0
    Public Property IntOrderID() As Integer
        Get
            Return mintOrderID
        End Get
        Set(value As Integer)
            mintOrderID = value
        End Set
    End Property
    Public Property StrLineNum() As String
        Get
            Return mstrLineNum
        End Get
        Set(value As String)
            mstrLineNum = value
        End Set
    End Property
    Public Property StrWhse() As String
        Get
            Return mstrWhse
        End Get
        Set(value As String)
            mstrWhse = value
        End Set
    End Property
    Public Property StrItem() As String
        Get
            Return mstrItem
        End Get
        Set(value As String)
            mstrItem = value
        End Set
    End Property
    Public Property StrUnit() As String
        Get
            Return mstrUnit
        End Get
        Set(value As String)
            mstrUnit = value
        End Set
    End Property

    Public Property StrUM() As String
        Get
            Return mstrUM
        End Get
        Set(value As String)
            mstrUM = value
        End Set
    End Property

    Public Property StrItemDesc() As String
        Get
            Return mstrItemDesc
        End Get
        Set(value As String)
            mstrItemDesc = value
        End Set
    End Property
    Public Property StrRtlPak() As String
        Get
            Return mstrRtlPak
        End Get
        Set(value As String)
            mstrRtlPak = value
        End Set
    End Property
    Public Property StrPrice() As String
        Get
            Return mstrPrice
        End Get
        Set(value As String)
            mstrPrice = value
        End Set
    End Property

    Public Property StrCR() As String
        Get
            Return mstrCR
        End Get
        Set(value As String)
            mstrCR = value
        End Set
    End Property

    Public Property StrOverride() As String
        Get
            Return mstrOverride
        End Get
        Set(value As String)
            mstrOverride = value
        End Set
    End Property


    Public Property CurExtended() As Single
        Get
            Return mcurExtended
        End Get
        Set(value As Single)
            mcurExtended = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a two-line diagnostic text holding the shared instance count and the current order
    ''' ID. On failure it returns whatever was built so far.
    ''' </summary>
    Public Function DebugPrint() As String
        Dim strTemp As String = ""
        Try
            strTemp = "Instances: " & ObjSettings.intOrdLinesInstance & vbCrLf
            strTemp += "OrderID:   " + mintOrderID.ToString + vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try
        Return strTemp
    End Function
    ''' <summary>
    ''' Fills the combo box with five sort choices, whose names all match columns selected by every
    ''' LoadLines query, so the chosen text can be passed as pstrSortBy. It selects the first
    ''' choice, LineNum. Setting SelectedIndex can raise the combo's change event, so handlers may
    ''' run before this returns.
    ''' </summary>
    Public Function LoadSortBy(ByRef pcbo As ComboBox) As Boolean
        Try
            pcbo.Items.Clear()
            pcbo.Items.Add("LineNum")
            pcbo.Items.Add("Item")
            pcbo.Items.Add("ItemDesc")
            pcbo.Items.Add("RtlPak")
            pcbo.Items.Add("Extended")
            pcbo.SelectedIndex = 0
            LoadSortBy = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadLines " + mstrError)
            LoadSortBy = False
        End Try
    End Function
    ''' <summary>
    ''' Copies one DataRow into the single-line fields. The unwrapped columns are read in order, and
    ''' a missing column or unconvertible value returns False with the fields before it already
    ''' overwritten. RtlPak, Price and DefaultCR each sit in their own empty Try, so a row without
    ''' those columns still fills and those three fields keep their earlier values.
    ''' </summary>
    Private Function InternalFill(ByVal pdr As DataRow) As Boolean
        Try
            ' Values are converted implicitly from the row's objects, so a DBNull in any unwrapped
            ' column throws and ends the fill.
            mintOrderID = pdr.Item("OrderID")
            mstrWhse = pdr.Item("Whse")
            mstrLineNum = pdr.Item("LineNum")
            mstrItem = pdr.Item("Item")
            mstrUnit = pdr.Item("Unit")
            mstrQty = pdr.Item("Qty")
            mstrUM = pdr.Item("UM")
            mstrItemDesc = pdr.Item("ItemDesc")
            Try
                mstrRtlPak = pdr.Item("RtlPak")
            Catch ex As Exception
            End Try
            Try
                mstrPrice = pdr.Item("Price")
            Catch ex As Exception
            End Try
            Try
                mstrCR = pdr.Item("DefaultCR")
            Catch ex As Exception
            End Try
            mstrOverride = pdr.Item("Override")
            mcurExtended = pdr.Item("Extended")
            InternalFill = True
        Catch ex As Exception
            mstrError = ex.Message
            InternalFill = False
        End Try
    End Function
    ''' <summary>
    ''' Quantity left on the line by the last call to AddItem(ClsSQLItem, ...) or FindItemQty.
    ''' Nothing else changes it.
    ''' </summary>
    Private mintCurrentQty As Integer = 0
    Public ReadOnly Property IntCurrentQty() As Integer
        Get
            Return mintCurrentQty
        End Get
    End Property
    ''' <summary>
    ''' Adds pintQty of one item in one unit to the selected order. If a line for that order, item
    ''' number and unit already has a positive quantity, the two are summed and written back;
    ''' otherwise a new line is inserted. For example, an existing Qty of 5 plus pintQty 3 stores 8
    ''' and sets IntCurrentQty to 8. With no matching line, IntCurrentQty becomes pintQty.
    ''' </summary>
    Public Function AddItem(ByVal pobjItem As ClsSQLItem, ByVal pintQty As Integer, ByVal pstrUnit As String) As Boolean
        Try
            Dim strSQL As String
            Dim intQty As Integer = 0
            Dim intLineNum As Integer = 0
            ' Each call opens a new connection, and Using closes it. The quantity read, the
            ' line-number lookup and the write are separate statements on that connection.
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                'Estamos añadiendo una unidad mas
                strSQL = "SELECT QTY FROM OrderLines Where OrderID = :O and ItemNum = :IN and Unit= :U "
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pobjItem.StrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.CommandText = strSQL
                ' ExecuteScalar yields Nothing when no line matches, and CInt(Nothing) is 0, which
                ' sends control to the insert branch below.
                intQty = CInt(cmdGet.ExecuteScalar())

                strSQL = "Select ifnull(Max(LineNum),0) from OrderLines Where OrderID = :O "
                cmdGet.Parameters.Clear()
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.CommandText = strSQL
                intLineNum = CInt(cmdGet.ExecuteScalar())
                intLineNum += 1

                ' A stored Qty of 0 or less counts as no line, so the insert branch runs and adds
                ' another row for the same item and unit instead of updating the existing one.
                If intQty > 0 Then
                    intQty += pintQty
                    ' Caps the summed quantity at 99,999, the largest value the five-digit
                    ' quantity field of CreateDetailRecord holds. The throw is caught below, so
                    ' the line is left unchanged and False is returned.
                    If intQty > 99999 Then
                        Throw New Exception("Invalid quantity, can't be greater than 99,999")
                    End If
                    strSQL = " Update OrderLines Set Qty = :Q Where OrderID = :O and ItemNum = :IN and Unit= :U "
                    cmdGet.Parameters.Clear()
                    cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                    cmdGet.Parameters.AddWithValue(":IN", pobjItem.StrItemNum)
                    cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                    cmdGet.Parameters.AddWithValue(":Q", intQty)
                    cmdGet.CommandText = strSQL
                    cmdGet.ExecuteNonQuery()
                    mintCurrentQty = intQty
                Else
                    ' New lines start with sign '+' and with both Price and Price2 set to '0'.
                    ' UpdatePrice later writes Price2.
                    strSQL = " INSERT INTO OrderLines (OrderID, LineNum, ItemNum, Qty, Sign, Unit, Price, Price2) "
                    strSQL += " Values ( :O, :LN, :IN, :Q, '+', :U, '0', '0' )"
                    cmdGet.Parameters.Clear()
                    cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                    cmdGet.Parameters.AddWithValue(":LN", intLineNum)
                    cmdGet.Parameters.AddWithValue(":IN", pobjItem.StrItemNum)
                    cmdGet.Parameters.AddWithValue(":Q", pintQty)
                    cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                    cmdGet.CommandText = strSQL
                    cmdGet.ExecuteNonQuery()
                    mintCurrentQty = pintQty
                End If
                cmdGet.Dispose()
                cmdGet = Nothing
            End Using
            AddItem = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            AddItem = False
        End Try
    End Function
    ''' <summary>
    ''' Adds an item to the current order
    ''' </summary>
    Public Function AddItem(ByVal pstrItemNum As String, ByVal pintQty As Integer, ByVal pstrUnit As String) As Boolean
        ' Same add-or-insert logic as the ClsSQLItem overload, keyed by a raw item number, but
        ' without the 99,999 cap and without updating IntCurrentQty.
        Try
            Dim strSQL As String
            Dim intQty As Integer = 0
            Dim intLineNum As Integer = 0
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                'Estamos añadiendo una unidad mas
                strSQL = "SELECT QTY FROM OrderLines Where OrderID = :O and ItemNum = :IN and Unit= :U "
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.CommandText = strSQL
                intQty = CInt(cmdGet.ExecuteScalar())

                strSQL = "Select ifnull(Max(LineNum),0) from OrderLines Where OrderID = :O "
                cmdGet.Parameters.Clear()
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.CommandText = strSQL
                intLineNum = CInt(cmdGet.ExecuteScalar())
                intLineNum += 1

                If intQty > 0 Then
                    intQty += pintQty
                    strSQL = " Update OrderLines Set Qty = :Q Where OrderID = :O and ItemNum = :IN and Unit= :U"
                    cmdGet.Parameters.Clear()
                    cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                    cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                    cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                    cmdGet.Parameters.AddWithValue(":Q", intQty)
                    cmdGet.CommandText = strSQL
                    cmdGet.ExecuteNonQuery()
                Else
                    strSQL = " INSERT INTO OrderLines (OrderID, LineNum, ItemNum, Qty, Sign, Unit, Price, Price2) "
                    strSQL += " Values ( :O, :LN, :IN, :Q, '+', :U, '0', '0' )"
                    cmdGet.Parameters.Clear()
                    cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                    cmdGet.Parameters.AddWithValue(":LN", intLineNum)
                    cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                    cmdGet.Parameters.AddWithValue(":Q", pintQty)
                    cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                    cmdGet.CommandText = strSQL
                    cmdGet.ExecuteNonQuery()
                End If
                cmdGet.Dispose()
                cmdGet = Nothing
            End Using
            AddItem = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            AddItem = False
        End Try
    End Function
    ''' <summary>
    ''' Replaces an item qty
    ''' </summary>
    Public Function ReplaceQty(ByVal pstrItemNum As String, ByVal pintQty As Integer, ByVal pstrUnit As String) As Boolean
        ' Sets the quantity of every line in the selected order that matches the item number and
        ' unit, replacing the old value with pintQty. The row count is not checked, so a call that
        ' matches nothing still returns True.
        Try
            Dim strSQL As String
            Dim intQty As Integer = 0
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                intQty += pintQty
                strSQL = " Update OrderLines Set Qty = :Q Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":Q", pintQty)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            ReplaceQty = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            ReplaceQty = False
        End Try
    End Function
    ''' <summary>
    ''' Updates the qty
    ''' </summary>
    Public Function UpdateQty(ByVal pstrItemNum As String, ByVal pintQty As Integer, ByVal pstrUnit As String) As Boolean
        ' Adds pintQty to the stored quantity inside SQL, so a negative pintQty lowers it: Qty 10
        ' with pintQty -3 becomes 7. No bounds are checked here, so the stored value can reach
        ' zero or below.
        Try
            Dim strSQL As String
            Dim intQty As Integer = 0
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                intQty += pintQty
                strSQL = " Update OrderLines Set Qty = Qty + :Q Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":Q", pintQty)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            UpdateQty = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            UpdateQty = False
        End Try
    End Function
    ''' <summary>
    ''' Changes the unit of the item's lines in the selected order that hold exactly pintQty. Here
    ''' the quantity, not the old unit, selects the rows, so every line of that item with that
    ''' quantity is updated, whatever its unit.
    ''' </summary>
    Public Function UpdateUnit(ByVal pstrItemNum As String, ByVal pintQty As Integer, ByVal pstrUnit As String) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Update OrderLines Set Unit = :U Where OrderID = :O and ItemNum = :IN and Qty= :Q"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":Q", pintQty)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            UpdateUnit = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            UpdateUnit = False
        End Try
    End Function
    ''' <summary>
    ''' Moves the item's lines in the selected order from pstrPrevUnit to pstrUnit and leaves the
    ''' quantity unchanged.
    ''' </summary>
    Public Function UpdateUnit(ByVal pstrItemNum As String, ByVal pstrPrevUnit As String, ByVal pstrUnit As String) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Update OrderLines Set Unit = :U Where OrderID = :O and ItemNum = :IN and Unit= :PU"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":PU", pstrPrevUnit)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            UpdateUnit = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            UpdateUnit = False
        End Try
    End Function
    ''' <summary>
    ''' Does the unit change of the previous overload and sets an absolute quantity in the same
    ''' UPDATE, so a matched row gets both new values in one statement.
    ''' </summary>
    Public Function UpdateUnitQty(ByVal pstrItemNum As String, ByVal pstrPrevUnit As String, ByVal pstrUnit As String, ByVal pintQty As Integer) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Update OrderLines Set Unit = :U, Qty = :Q Where OrderID = :O and ItemNum = :IN and Unit= :PU"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":PU", pstrPrevUnit)
                cmdGet.Parameters.AddWithValue(":Q", pintQty)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            UpdateUnitQty = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            UpdateUnitQty = False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the lines numbered pstrLineNum in the selected order, whatever their item or unit.
    ''' </summary>
    Public Function DeleteLine(ByVal pstrLineNum As String) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Delete from OrderLines Where OrderID = :O and LineNum = :LN "
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":LN", pstrLineNum)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            DeleteLine = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            DeleteLine = False
        End Try
    End Function
    ''' <summary>
    ''' Deletes every line of the item in the given unit for the selected order. Lines of the same
    ''' item in other units are kept.
    ''' </summary>
    Public Function DeleteItem(ByVal pstrItemNum As String, ByVal pstrUnit As String) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Delete from OrderLines Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            DeleteItem = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            DeleteItem = False
        End Try
    End Function
    ''' <summary>
    ''' Stores the credit reason in the CR column. LoadLines selects CR only for order types other
    ''' than 2 and 4, and CreateDetailRecord writes it as the one-character reason field.
    ''' </summary>
    Public Function UpdateReason(ByVal pstrItemNum As String, ByVal pstrUnit As String, ByVal pstrReason As String) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Update OrderLines Set CR = :CR Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":CR", pstrReason)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            UpdateReason = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            UpdateReason = False
        End Try
    End Function
    ''' <summary>
    ''' Writes the price text into the Price2 column, which AddItem initialised to '0'. The Price
    ''' column is left unchanged.
    ''' </summary>
    Public Function UpdatePrice(ByVal pstrItemNum As String, ByVal pstrUnit As String, ByVal pstrPrice As String) As Boolean
        Try
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                strSQL = " Update OrderLines Set Price2 = :PRC Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.Parameters.AddWithValue(":PRC", pstrPrice)
                cmdGet.CommandText = strSQL
                cmdGet.ExecuteNonQuery()
                cmdGet.Dispose()
            End Using
            UpdatePrice = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            UpdatePrice = False
        End Try
    End Function

    ''' <summary>
    ''' Line object reused by ObjSelLine and created on its first use.
    ''' </summary>
    Private mobjSelLine As ClsSQLOrderLine
    ''' <summary>
    ''' Row index into mdt used by ObjSelLine. LoadLine and IntSelLineNum set it, and FindItem and
    ''' FindWhseItem overwrite it with a LineNum value read from the database.
    ''' </summary>
    Private mintSelLineNum As Integer
    Public Property IntSelLineNum() As Integer
        Get
            IntSelLineNum = mintSelLineNum
        End Get
        Set(value As Integer)
            mintSelLineNum = value
        End Set
    End Property
    ''' <summary>
    ''' Each read refills the cached line from row mintSelLineNum of mdt, so the line reflects the
    ''' table as currently loaded. A load must have run and the index must lie between 0 and
    ''' Rows.Count - 1; otherwise the getter throws, because it has no handler.
    ''' </summary>
    Public ReadOnly Property ObjSelLine() As ClsSQLOrderLine
        Get
            If mobjSelLine Is Nothing Then
                mobjSelLine = New ClsSQLOrderLine
            End If
            mobjSelLine.Fill(mdt.Rows(mintSelLineNum))
            ObjSelLine = mobjSelLine
        End Get
    End Property
    ''' <summary>
    ''' Only records the row index for ObjSelLine. It does no range check and no database read, so a
    ''' bad index fails later, in ObjSelLine.
    ''' </summary>
    Public Function LoadLine(ByVal pintRow As Integer) As Boolean
        Try
            mintSelLineNum = pintRow
            LoadLine = True
        Catch ex As Exception
            mstrError = ex.Message
            LoadLine = False
        End Try
    End Function
    ''' <summary>
    ''' Resets IntCurrentQty to 0, then reads the stored quantity for the item and unit. With no
    ''' matching line, ExecuteScalar gives Nothing, which converts to 0. It returns True only for a
    ''' positive quantity, so a line holding 0 counts as not found.
    ''' </summary>
    Public Function FindItemQty(ByVal pstrItemNum As String, ByVal pstrUnit As String) As Boolean
        Try
            mintCurrentQty = 0
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                Dim strSQL As String
                strSQL = " SELECT qty from OrderLines Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.CommandText = strSQL
                mintCurrentQty = cmdGet.ExecuteScalar()
                cmdGet.Dispose()
                cmdGet = Nothing
            End Using
            If mintCurrentQty > 0 Then
                FindItemQty = True
            Else
                FindItemQty = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            FindItemQty = False
        End Try
    End Function


    ''' <summary>
    ''' Looks up the line number for the item and unit in the selected order and stores it in
    ''' mintSelLineNum. No match leaves 0 and returns False. When several lines match, ExecuteScalar
    ''' takes the first row the query returns.
    ''' </summary>
    Public Function FindItem(ByVal pstrItemNum As String, ByVal pstrUnit As String) As Boolean
        Try
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                Dim strSQL As String
                strSQL = " SELECT linenum from OrderLines Where OrderID = :O and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.CommandText = strSQL
                mintSelLineNum = cmdGet.ExecuteScalar()
                cmdGet.Dispose()
                cmdGet = Nothing
            End Using
            If mintSelLineNum > 0 Then
                FindItem = True
            Else
                FindItem = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            FindItem = False
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as FindItem with a warehouse filter added, and it also stores the result in
    ''' mintSelLineNum. It returns True whenever the query runs without error, match or not, and no
    ''' match leaves IntSelLineNum at 0.
    ''' </summary>
    Public Function FindWhseItem(ByVal pstrWhse As String, ByVal pstrItemNum As String, ByVal pstrUnit As String) As Boolean
        Try
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                Dim strSQL As String
                strSQL = " SELECT linenum from OrderLines Where OrderID = :O and Whse = :W and ItemNum = :IN and Unit= :U"
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":W", pstrWhse)
                cmdGet.Parameters.AddWithValue(":IN", pstrItemNum)
                cmdGet.Parameters.AddWithValue(":U", pstrUnit)
                cmdGet.CommandText = strSQL
                mintSelLineNum = cmdGet.ExecuteScalar()
                cmdGet.Dispose()
                cmdGet = Nothing
            End Using
            FindWhseItem = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            FindWhseItem = False
        End Try
    End Function
    ''' <summary>
    ''' Builds one fixed-width line per row of mdt, in the table's current order, each ending in
    ''' CRLF. A line holds 'I', a 13-character item, a 3-digit quantity, a sign, a one-digit unit,
    ''' '00', a 5-digit price, a blank and a one-character credit reason. Quantities above 999 add a
    ''' further 5-digit quantity and sign. pintOrderType 1 makes every sign '-', and any other type
    ''' gives '+'. Any unhandled failure returns an empty string.
    ''' </summary>
    Public Function CreateDetailRecord(ByVal pintOrderType As Integer) As String
        Try
            Dim strError As String = ""
            Dim strLine As String = ""
            For i As Integer = 0 To mdt.Rows.Count - 1
                strLine += "I" 'Item Record Identifier
                'Add Item
                If mdt.Rows(i).Item("Item").ToString.Trim.Length > 6 Then
                    strError = ValidateItem(mdt.Rows(i).Item("Item"), 13)
                Else
                    strError = ValidateItem(mdt.Rows(i).Item("Item"), 6)
                End If
                strLine += strError
                'Add Qty 999
                If mdt.Rows(i).Item("Qty") > 999 Then
                    strError = "000"
                Else
                    strError = ValidateQty(mdt.Rows(i).Item("Qty"), 3, mdt.Rows(i).Item("Item"))
                End If
                ' A failed ValidateQty returns text starting with 'ERROR:', so its first three
                ' characters select the zero fallback.
                If strError.Substring(0, 3) = "ERR" Then
                    strLine += "000"
                Else
                    strLine += strError
                End If
                ' The sign and unit fallbacks test only the first character, because a valid
                ' result is a single '+', '-' or digit and never starts with 'E'.
                strError = ValidateSign(pintOrderType, 1, mdt.Rows(i).Item("Item"))
                If strError.Substring(0, 1) = "E" Then
                    strLine += "+"
                Else
                    strLine += strError
                End If
                ' Unit codes 1 to 4 pass through. ValidateUnit turns anything else, including
                ' text, into '0'.
                strError = ValidateUnit(mdt.Rows(i).Item("Unit"), 1, mdt.Rows(i).Item("Item"))
                If strError.Substring(0, 1) = "E" Then
                    strLine += "0"
                Else
                    strLine += strError
                End If

                ' Two literal zeros fill the reserved field between unit and price.
                strLine += "00" 'Reserved 2 spaces

                ' The price comes from the Override column, which only the default LoadLines query
                ' selects. For order types 2 and 4 the lookup throws and the catch writes '00000'.
                ' A DBNull Override fails its conversion to String and ends the same way.
                Try
                    strError = ValidatePrice(mdt.Rows(i).Item("Override"), 5, mdt.Rows(i).Item("Item"))
                    If strError.Substring(0, 3) = "ERR" Then
                        strLine += "00000"
                    Else
                        strLine += strError
                    End If
                Catch ex As Exception
                    strLine += "00000"
                End Try

                strLine += " " 'Blank filler

                ' CR is also selected only by the default query, so a missing column lands in the
                ' catch. DBNull is tested first. Both cases give a single blank.
                Try
                    If mdt.Rows(i).Item("CR") Is DBNull.Value Then
                        strLine += " "
                    Else
                        strError = ValidateCreditReason(mdt.Rows(i).Item("CR"), 1, mdt.Rows(i).Item("Item"))
                        If strError.Substring(0, 1) = "E" Then
                            strLine += " "
                        Else
                            strLine += strError
                        End If
                    End If
                Catch ex As Exception
                    strLine += " "
                End Try

                'Add Qty over 999
                If mdt.Rows(i).Item("Qty") > 999 Then
                    strError = ValidateQty(mdt.Rows(i).Item("Qty"), 5, mdt.Rows(i).Item("Item"))
                    If strError.Substring(0, 3) = "ERR" Then
                        strLine += "00000"
                    Else
                        strLine += strError
                    End If
                    strError = ValidateSign(pintOrderType, 1, mdt.Rows(i).Item("Item"))
                    If strError.Substring(0, 1) = "E" Then
                        strLine += "+"
                    Else
                        strLine += strError
                    End If
                End If
                strLine += vbCrLf
            Next
            CreateDetailRecord = strLine
        Catch ex As Exception
            mstrError = ex.Message
            CreateDetailRecord = ""
        End Try
    End Function
    ''' <summary>
    ''' Normalises an item number to 13 characters. Text that parses to a positive number is kept:
    ''' '1234' becomes '001234' plus seven blanks, and '1234567890' is padded on the right to 13. A
    ''' value that does not parse to at least 1, such as '0' or text starting with a letter, becomes
    ''' six zeros and seven blanks.
    ''' </summary>
    Private Function ValidateItem(ByRef pstrValue As String, ByVal pintLen As Integer) As String
        Try
            Dim strError As String = ""
            Dim strZeroes As String = "0".PadLeft(6, "0")
            Dim strBlanks As String = " ".PadRight(7, " ")
            Dim strNines As String = "9".PadLeft(pintLen, "9")
            If pstrValue = StrNull Then
                pstrValue = strZeroes + strBlanks
            End If
            strError = pstrValue
            ' Val reads leading digits and stops at the first other character, so '12AB' gives 12.
            ' The number picks the branch and replaces the text only when it has more than pintLen
            ' digits, keeping the first pintLen of them.
            Dim lngError As Int64 = Val(strError)
            If lngError < 1 Then
                strError = strZeroes + strBlanks
            ElseIf lngError.ToString.Length > pintLen Then
                strError = lngError.ToString.Substring(0, pintLen)
            End If

            If strError.Length < 6 Then
                strError = strError.PadLeft(6, "0")
                strError += strBlanks
            ElseIf strError.Length = 6 Then
                strError += strBlanks
            ElseIf strError.Length < 13 Then
                strError = strError.PadRight(13, " ")
            ElseIf strError.Length <> 13 Then
                strError = strError.Substring(0, pintLen)
            End If
            ValidateItem = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateItem = "ERROR: " + mstrError
        End Try
    End Function

    ''' <summary>
    ''' Formats a quantity zero-padded to pintLen digits. A length of 3 sets a limit of 999, and any
    ''' other length sets 99,999. Values below 1 or above the limit become '000', which the length
    ''' check below pads to pintLen: 0 with length 5 gives '00000', and 42 with length 3 gives
    ''' '042'.
    ''' </summary>
    Private Function ValidateQty(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim strError As String = ""
            Dim intLimit As Integer = 0
            If pintLen = 3 Then
                intLimit = 999
            Else
                intLimit = 99999
            End If
            If pstrValue = StrNull Then
                pstrValue = "001"
            End If
            strError = pstrValue
            ' Val returns a Double, and the implicit Integer conversion rounds half to even, so
            ' '12.7' becomes 13 and '2.5' becomes 2.
            Dim intError As Integer = Val(strError)
            If intError < 1 Then
                strError = "000"
            ElseIf intError > intLimit Then
                strError = "000"
            Else
                strError = intError.ToString
                strError = strError.PadLeft(pintLen, "0")
            End If
            If strError.Length < pintLen Then
                strError = strError.PadLeft(pintLen, "0")
            ElseIf strError.Length = pintLen Then
                strError = strError.Replace(" ", "0")
            ElseIf strError.Length > pintLen Then
                mstrError = "Invalid Quantity for item " + pstrItem
                strError = strError.Substring(0, pintLen)
                strError = strError.Replace(" ", "0")
            End If
            ValidateQty = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateQty = "ERROR: " + mstrError
        End Try
    End Function

    ''' <summary>
    ''' Maps a unit code to a single digit. Values that parse to 1 through 4 are kept, so '3' stays
    ''' '3' and '2.4' rounds to '2'. Anything else, including blanks or text, gives '0'.
    ''' </summary>
    Private Function ValidateUnit(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim strError As String = ""
            If pstrValue = StrNull Then
                pstrValue = "0"
            End If
            strError = pstrValue
            Dim intError As Integer = Val(strError)
            If intError < 1 Then
                strError = "0"
            ElseIf intError > 4 Then
                strError = "0"
            Else
                strError = intError.ToString
            End If
            If strError.Length = 1 Then
                strError = strError
            Else
                strError = "0"
            End If
            ValidateUnit = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateUnit = "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' Same mapping as ValidateUnit, but a value that is out of range or missing becomes a blank
    ''' instead of '0'.
    ''' </summary>
    Private Function ValidateUnitSave(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim strError As String = ""
            If pstrValue = StrNull Then
                pstrValue = " "
            End If
            strError = pstrValue
            Dim intError As Integer = Val(strError)
            If intError < 1 Then
                strError = " "
            ElseIf intError > 4 Then
                strError = " "
            Else
                strError = intError.ToString
            End If
            If strError.Length = 1 Then
                strError = strError
            Else
                strError = " "
            End If
            ValidateUnitSave = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateUnitSave = "ERROR: " + mstrError
        End Try
    End Function

    ''' <summary>
    ''' Formats a price as three whole digits followed by two cent digits, five wide. For example,
    ''' "12.5" gives main 12, cents length 4 - 1 - 2 = 1, cents "5" padded to "50", and the result is
    ''' "012" + "50" = "01250"; "2.05" gives "00205". A value with no decimal point and exactly five
    ''' characters is taken as already split 3 + 2.
    ''' </summary>
    Private Function ValidatePrice(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        ' The null marker or exactly '0.00' short-circuits to '00000'. A bare '0' goes through the
        ' three-character branch and gives the same result.
        Try
            Dim strError As String = ""
            Dim intDecimalPos As Integer = 0
            Dim intMain As Integer = 0
            Dim intCents As Integer = 0
            Dim intLenCents As Integer = 0
            If pstrValue = StrNull Then
                pstrValue = "00000"
                strError = pstrValue
            ElseIf pstrValue = "0.00" Then
                pstrValue = "00000"
                strError = pstrValue
            Else
                intDecimalPos = pstrValue.IndexOf(".")
                If intDecimalPos >= 0 Then
                    intMain = Val(pstrValue.Substring(0, intDecimalPos))
                    intLenCents = pstrValue.Length - 1 - intMain.ToString.Length
                    intCents = Val(pstrValue.Substring(intDecimalPos + 1, intLenCents).PadRight(2, "0"))
                ElseIf pstrValue.Length = 5 Then
                    intMain = Val(pstrValue.Substring(0, 3))
                    intCents = Val(pstrValue.Substring(3, 2))
                ElseIf pstrValue.Length <= 3 Then
                    intMain = Val(pstrValue.Substring(0, pstrValue.Length))
                    intCents = 0
                Else
                    intMain = Val(pstrValue.Substring(0, 3))
                    intCents = Val(pstrValue.Substring(3, pstrValue.Length))
                End If
                strError = intMain.ToString.PadLeft(3, "0") + intCents.ToString.PadLeft(2, "0")
            End If
            Dim intError As Integer = Val(strError)
            ' Every string built above has at least five characters, since main is padded to three
            ' digits and cents to two. A whole or cent part with more digits makes it longer, so
            ' it is cut to the first five characters and a message is left in StrError.
            If strError.Length < pintLen Then
                mstrError = "Invalid Price for item " + pstrItem + "(" + strError + "). Price not changed. "
                strError = "00000"
            ElseIf strError.Length = pintLen Then
                strError = strError.Replace(" ", "0")
            Else
                mstrError = "Invalid Price for item " + pstrItem
                strError = strError.Substring(0, pintLen)
                strError = strError.Replace(" ", "0")
            End If
            ValidatePrice = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidatePrice = "ERROR: " + mstrError
        End Try
    End Function

    ''' <summary>
    ''' Returns '-' only when the value is '1'. CreateDetailRecord passes the Integer order type
    ''' here, converted to text, so order type 1 gives '-' and every other type '+'.
    ''' </summary>
    Private Function ValidateSign(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim strError As String = "+"
            If pstrValue = "1" Then
                strError = "-"
            Else
                strError = "+"
            End If
            ValidateSign = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateSign = "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' Returns pintLen zeros, so 4 gives '0000'. A length of 0 or 1 returns the single '0', because
    ''' PadLeft never shortens a string.
    ''' </summary>
    Private Function ValidateZeroes(ByVal pintLen As Integer) As String
        Try
            Dim strError As String = "0"
            If pintLen = 1 Then
                strError = strError
            Else
                strError = strError.PadLeft(pintLen, "0")
            End If
            ValidateZeroes = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateZeroes = "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' Returns pintLen blanks, with at least one. A negative length makes PadRight throw, which
    ''' returns an 'ERROR:' string.
    ''' </summary>
    Private Function ValidateBlanks(ByVal pintLen As Integer) As String
        Try
            Dim strError As String = " "
            If pintLen = 1 Then
                strError = strError
            Else
                strError = strError.PadRight(pintLen, " ")
            End If
            ValidateBlanks = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateBlanks = "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' Keeps a one-character reason as it is and pads any other value on the right to pintLen. A
    ''' missing value becomes one blank, and an empty string with length 1 also gives ' '.
    ''' </summary>
    Private Function ValidateCreditReason(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String) As String
        Try
            Dim strError As String = " "
            If pstrValue = StrNull Then
                pstrValue = " "
            End If
            strError = pstrValue
            If strError.Length = 1 Then
                strError = strError
            Else
                strError = strError.PadRight(pintLen, " ")
            End If
            ValidateCreditReason = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateCreditReason = "ERROR: " + mstrError
        End Try
    End Function
    ''' <summary>
    ''' For order type 'C' this behaves like ValidateCreditReason. For any other type the reason is
    ''' always right-padded to pintLen, so a one-character reason with length 3 becomes that
    ''' character plus two blanks.
    ''' </summary>
    Private Function ValidateCreditReason2(ByRef pstrValue As String, ByVal pintLen As Integer, ByVal pstrItem As String, ByVal pstrOrderType As String) As String
        Try
            Dim strError As String = " "
            If pstrValue = StrNull Then
                pstrValue = " "
            End If
            strError = pstrValue
            If pstrOrderType = "C" Then
                If strError.Length = 1 Then
                    strError = strError
                Else
                    strError = strError.PadRight(pintLen, " ")
                End If
            Else
                strError = strError.PadRight(pintLen, " ")
            End If
            ValidateCreditReason2 = strError
        Catch ex As Exception
            mstrError = ex.Message
            ValidateCreditReason2 = "ERROR: " + mstrError
        End Try
    End Function

    ''' <summary>
    ''' Reloads mdt with the selected order's lines for its warehouse from SOLinesGrid, and the
    ''' order type decides the column set. Type 2 gets Price, with Extended = Qty × Price. Type 4
    ''' has no Price and computes Extended from Retail. Any other type also gets CR and Override,
    ''' and Extended uses Override when it is not zero. For example, Qty 3 with Price 2.50 and
    ''' Override 0 gives 7.50, while Override 2.00 gives 6.00.
    ''' </summary>
    Public Function LoadLines(Optional ByVal pstrSortBy As String = "") As Boolean
        Try
            ' The table is replaced before the query, so a failure below leaves the new table
            ' instead of the previous lines.
            ResetDT()
            Dim strSQL As String

            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                Select Case ObjSettings.ObjSelOrder.IntType
                    Case 2
                        strSQL = "Select OrderID,LineNum,Whse,Item,Unit,Qty,UM,ItemDesc,RtlPak "
                        strSQL += " , round(U1Retail,2) as Retail, round(Price,2) as Price "
                        strSQL += " , Qty*round(Price,2) as Extended "
                        strSQL += " from SOLinesGrid WHERE OrderID = :O and Whse = :W "
                    Case 4
                        strSQL = "Select OrderID,LineNum,Whse,Item,Unit,Qty,UM,ItemDesc,RtlPak "
                        strSQL += " , round(U1Retail,2) as Retail  "
                        strSQL += " , Qty*round(U1Retail,2) as Extended "
                        strSQL += " from SOLinesGrid WHERE OrderID = :O and Whse = :W "
                    Case Else
                        strSQL = "Select OrderID,LineNum,Whse,Item,Unit,Qty,UM,ItemDesc,RtlPak "
                        strSQL += " , round(U1Retail,2) as Retail, round(Price,2) as Price, CR, round(Override,2) as Override "
                        strSQL += " , case round(Override,2) when 0.00 then (Qty*round(Price,2)) else (Qty*round(Override,2)) end as Extended "
                        strSQL += " from SOLinesGrid WHERE OrderID = :O and Whse = :W "
                End Select
                ' A non-blank sort text is appended to the SQL as written, so it must be a valid
                ' ORDER BY expression over the selected columns, such as one of the LoadSortBy
                ' choices. Without one, the highest line number comes first, which is the line
                ' AddItem numbered last.
                If pstrSortBy.Trim.Length > 0 Then
                    strSQL += " Order by " + pstrSortBy
                Else
                    strSQL += " Order by LineNum desc"
                End If
                cmdGet.CommandText = strSQL
                cmdGet.Parameters.AddWithValue(":O", ObjSettings.ObjSelOrder.IntOrderID)
                cmdGet.Parameters.AddWithValue(":W", ObjSettings.ObjSelOrder.StrWhse)
                Dim drLines As SQLite.SQLiteDataReader
                drLines = cmdGet.ExecuteReader
                ' DataTable.Load builds the columns from the reader, which is why ResetDT leaves
                ' the table without columns. The row count is then logged.
                mdt.Load(drLines)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                cmdGet.Dispose()
                cmdGet = Nothing
            End Using
            LoadLines = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadLines " + mstrError)
            LoadLines = False
        End Try
    End Function
    ''' <summary>
    ''' Runs the same three queries as LoadLines, but takes the order ID, warehouse and type from
    ''' the caller instead of the selected order, and always sorts by LineNum descending.
    ''' </summary>
    Public Function LoadLinesByOrderID(ByVal pstrOrderID As String, ByVal pstrWhse As String, ByVal pintType As Integer) As Boolean
        Try
            ResetDT()
            Dim strSQL As String
            Using cn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmdGet As SQLite.SQLiteCommand
                cmdGet = cn.CreateCommand
                Select Case pintType
                    Case 2
                        strSQL = "Select OrderID,LineNum,Whse,Item,Unit,Qty,UM,ItemDesc,RtlPak "
                        strSQL += " , round(U1Retail,2) as Retail, round(Price,2) as Price "
                        strSQL += " , Qty*round(Price,2) as Extended "
                        strSQL += " from SOLinesGrid WHERE OrderID = :O and Whse = :W "
                    Case 4
                        strSQL = "Select OrderID,LineNum,Whse,Item,Unit,Qty,UM,ItemDesc,RtlPak "
                        strSQL += " , round(U1Retail,2) as Retail  "
                        strSQL += " , Qty*round(U1Retail,2) as Extended "
                        strSQL += " from SOLinesGrid WHERE OrderID = :O and Whse = :W "
                    Case Else
                        strSQL = "Select OrderID,LineNum,Whse,Item,Unit,Qty,UM,ItemDesc,RtlPak "
                        strSQL += " , round(U1Retail,2) as Retail, round(Price,2) as Price, CR, round(Override,2) as Override "
                        strSQL += " , case round(Override,2) when 0.00 then (Qty*round(Price,2)) else (Qty*round(Override,2)) end as Extended "
                        strSQL += " from SOLinesGrid WHERE OrderID = :O and Whse = :W "
                End Select

                strSQL += " Order by LineNum desc"

                cmdGet.CommandText = strSQL
                ' CLng throws on a non-numeric order ID, and the handler turns that into False
                ' with an empty table.
                cmdGet.Parameters.AddWithValue(":O", CLng(pstrOrderID))
                cmdGet.Parameters.AddWithValue(":W", pstrWhse)
                Dim drLines As SQLite.SQLiteDataReader
                drLines = cmdGet.ExecuteReader
                mdt.Load(drLines)
                cmdGet.Dispose()
                cmdGet = Nothing
                AddToLog(" Loaded: " & mdt.Rows.Count)
            End Using
            LoadLinesByOrderID = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadLines " + mstrError)
            LoadLinesByOrderID = False
        End Try
    End Function
End Class
