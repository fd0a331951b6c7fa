' Holds one order header in fields, loads it from and saves it to the ORDERS table of a SQLite
' database, and writes it as a fixed-width header record ahead of its detail lines in an RCV
' export file. LoadOrder fills the fields from one row through InternalFill. SaveOrder picks
' InternalCreateOrder or InternalUpdateOrder by whether an order ID is set, and both of those read
' and write the globally selected order ObjSettings.ObjSelOrder rather than this instance. Sending
' runs CreateLocalRCVFile, SaveToRCVFile, the host server upload and MoveLocalRCVFile in that
' order, and the last of these marks sent orders with status 2. Each method catches its own
' exceptions, keeps the message in StrError, often appends it to StrLog, and reports failure as a
' False return instead of throwing.
Imports System.Data.SQLite
Imports System.IO
Imports NorleNo.modDEPGlobals

Public Class ClsSQLOrder

#Region "Members"
    ''' <summary>
    ''' Holds the message of the most recent caught exception. Methods overwrite it rather than
    ''' append to it, so read it right after a call returns False.
    ''' </summary>
    Private mstrError As String = ""
    ''' <summary>
    ''' Running trace text built by AddToLog, one entry per line. Only ClearLog resets it, and the
    ''' constructor calls ClearLog.
    ''' </summary>
    Private mstrLog As String = ""
    Private mobjCustomer As ClsSQLCustomer
    Private mobjLines As ClsSQLOrderLines
    ''' <summary>
    ''' Holds the rows from the last LoadOrder query. ResetDT replaces it before each load and
    ''' Cleanup disposes it.
    ''' </summary>
    Private mdt As DataTable
    Private mintCount As Integer = 0
    Private mstrProblemCount As String = ""
    Private mintProblemCount As Integer = 0

    'Field Lengths
    Private mintRcdTypeLength As Integer = 1
    ''' <summary>
    ''' CreateHeaderRecord pads or cuts the salesman, customer, ship-to, message, route and PO
    ''' fields of the header record to these widths.
    ''' </summary>
    Private mintSlsmnNoLength As Integer = 6
    Private mintZeroesLength As Integer = 2
    Private mintCustNumberLength As Integer = 6
    Private mintShipToLength As Integer = 2
    Private mintMessageLength As Integer = 23
    Private mintCreateDateLength As Integer = 6
    Private mintRouteLength As Integer = 6
    Private mintPONumberLength As Integer = 22
    Private mintSourceLength As Integer = 1

    'From the Order Table
    Private mintOrderID As Integer = 0
    ''' <summary>
    ''' Now.Date() is turned into culture-formatted date text here, not the six-digit MMddyy form.
    ''' CreateHeaderRecord writes today's MMddyy instead whenever the create date is not exactly six
    ''' characters.
    ''' </summary>
    Private mstrEntryDt As String = Now.Date()
    Private mstrEntryTm As String = Now.TimeOfDay.ToString
    ''' <summary>
    ''' Default warehouse. InternalCreateOrder and InternalUpdateOrder fall back to the same "1"
    ''' when settings give no default warehouse.
    ''' </summary>
    Private mstrWhse As String = "1"
    Private mstrSlsrep As String = ""
    Private mstrCustNum As String = ""
    Private mstrShipTo As String = ""
    Private mstrMessage As String = ""
    Private mstrCreateDt As String = Now.Date()
    Private mstrRoute As String = ""
    Private mstrPONum As String = ""
    ''' <summary>
    ''' Written as the last character of the header record. The header comment names "D" or "F".
    ''' </summary>
    Private mstrSource As String = "D"
    Private mstrDefaultCR As String = ""
    Private mstrShipDate As String = ""
    ''' <summary>
    ''' Status values below 2 can still be changed by InternalUpdateOrder. MoveLocalRCVFile sets 2
    ''' and DeleteOrder sets 9.
    ''' </summary>
    Private mintStatus As Integer = 0
    ''' <summary>
    ''' Order type 0 to 5. It drives StrType, StrTypeAbbr, the header message and route fields, and
    ''' the detail records built by the lines object.
    ''' </summary>
    Private mintType As Integer = 0
    Private mdblTotal As Double = 0.0
#End Region

#Region "Constructors, Initializers & Clean up"
    ''' <summary>
    ''' Starts a fresh log, counts this instance in the shared ObjSettings.intOrderInstance counter
    ''' that DebugPrint shows, and creates the customer and lines objects up front.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsSQLOrder : New.")
            ' Cleanup does not decrement this counter, so it counts every instance ever built.
            ObjSettings.intOrderInstance += 1
            If mobjCustomer Is Nothing Then
                mobjCustomer = New ClsSQLCustomer
            End If
            If mobjLines Is Nothing Then
                AddToLog("...create order lines object.")
                mobjLines = New ClsSQLOrderLines
            End If
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the customer reference, empties the lines through their own Cleanup, and disposes the
    ''' loaded table. The line counts are logged before and after, so lines left behind show up in
    ''' StrLog.
    ''' </summary>
    Public Sub Cleanup()
        Try
            If mobjCustomer IsNot Nothing Then
                mobjCustomer = Nothing
            End If
            If mobjLines IsNot Nothing Then
                AddToLog("...order lines: " & mobjLines.Dt.Rows.Count)
                mobjLines.Cleanup()
                AddToLog("...lines cleared: " & mobjLines.Dt.Rows.Count)
            End If
            If mdt IsNot Nothing Then
                mdt.Dispose()
                mdt = Nothing
            End If
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gives LoadOrder an empty table. DataTable.Load adds to whatever rows a table already holds,
    ''' so without this a second load would leave old rows in front of the new one.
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

#End Region

#Region "Properties"

    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    Public Property StrLog As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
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
    ''' <summary>
    ''' The parameter has no declared type, so any value is joined as text. Each entry ends with
    ''' CRLF.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Creates the customer on first use and reloads it whenever the order's customer number
    ''' differs from the loaded customer's StrNum. StrCustNum must be numeric text here because CInt
    ''' is applied to it. For example, StrCustNum "123" with a loaded StrNum "" calls
    ''' LoadCustomer(123).
    ''' </summary>
    Public Property ObjCustomer As ClsSQLCustomer
        Get
            If mobjCustomer Is Nothing Then
                mobjCustomer = New ClsSQLCustomer()
            End If
            If Not mstrCustNum = mobjCustomer.StrNum AndAlso mstrCustNum.Trim.Length > 0 Then
                mobjCustomer.LoadCustomer(CInt(mstrCustNum))
            End If
            Return mobjCustomer
        End Get
        Set(ByVal Value As ClsSQLCustomer)
            mobjCustomer = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates an empty lines object on first use, so callers never get Nothing unless they assign
    ''' it.
    ''' </summary>
    Public Property ObjLines As ClsSQLOrderLines
        Get
            If mobjLines Is Nothing Then
                mobjLines = New ClsSQLOrderLines
            End If
            Return mobjLines
        End Get
        Set(ByVal Value As ClsSQLOrderLines)
            mobjLines = Value
        End Set
    End Property

    ''' <summary>
    ''' Created on first use, so IntCount and other readers never see Nothing.
    ''' </summary>
    Public Property Dt As DataTable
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
    ''' Counts the rows in Dt. It is 0 before any load, because reading Dt creates an empty table.
    ''' </summary>
    Public ReadOnly Property IntCount As Integer
        Get
            Try
                Return Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property


#Region " Alias Translation"
    Public Property IntOrderID As Integer
        Get
            Return mintOrderID
        End Get
        Set(ByVal Value As Integer)
            mintOrderID = Value
        End Set
    End Property

    Public Property StrEntryDt As String
        Get
            Return mstrEntryDt
        End Get
        Set(ByVal Value As String)
            mstrEntryDt = Value
        End Set
    End Property

    Public Property StrEntryTm As String
        Get
            Return mstrEntryTm
        End Get
        Set(ByVal Value As String)
            mstrEntryTm = Value
        End Set
    End Property

    Public Property StrWhse As String

        Get
            Return mstrWhse
        End Get
        Set(ByVal Value As String)
            mstrWhse = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property runs ValidateSlsrep first, so a read can change the stored salesman
    ''' number.
    ''' </summary>
    Public Property StrSlsrep As String
        Get
            ValidateSlsrep()
            Return mstrSlsrep
        End Get
        Set(ByVal Value As String)
            mstrSlsrep = Value
        End Set
    End Property

    Public Property StrCustNum As String
        Get
            Return mstrCustNum
        End Get
        Set(ByVal Value As String)
            mstrCustNum = Value
        End Set
    End Property

    Public Property StrShipTo As String
        Get
            Return mstrShipTo
        End Get
        Set(ByVal Value As String)
            mstrShipTo = Value
        End Set
    End Property

    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property

    Public Property StrCreateDt As String
        Get
            Return mstrCreateDt
        End Get
        Set(ByVal Value As String)
            mstrCreateDt = Value
        End Set
    End Property

    Public Property StrRoute As String
        Get
            Return mstrRoute
        End Get
        Set(ByVal Value As String)
            mstrRoute = Value
        End Set
    End Property

    Public Property StrPONum As String
        Get
            Return mstrPONum
        End Get
        Set(ByVal Value As String)
            mstrPONum = Value
        End Set
    End Property

    Public Property StrSource As String
        Get
            Return mstrSource
        End Get
        Set(ByVal Value As String)
            mstrSource = Value
        End Set
    End Property

    Public Property IntStatus As Integer
        Get
            Return mintStatus
        End Get
        Set(ByVal Value As Integer)
            mintStatus = Value
        End Set
    End Property

    Public Property StrDefaultCR As String
        Get
            Return mstrDefaultCR
        End Get
        Set(ByVal Value As String)
            mstrDefaultCR = Value
        End Set
    End Property

    Public Property StrShipDate As String
        Get
            Return mstrShipDate
        End Get
        Set(ByVal Value As String)
            mstrShipDate = Value
        End Set
    End Property

    Public Property IntType As Integer
        Get
            Return mintType
        End Get
        Set(ByVal Value As Integer)
            mintType = Value
        End Set
    End Property

    ''' <summary>
    ''' One-letter code for IntType. Unknown values fall back to "O", matching StrType's fallback to
    ''' "Order".
    ''' </summary>
    Public ReadOnly Property StrTypeAbbr As String

        Get
            Select Case IntType
                Case 0
                    Return "O"
                Case 1
                    Return "C"
                Case 2
                    Return "L"
                Case 3
                    Return "P"
                Case 4
                    Return "R"
                Case 5
                    Return "T"
                Case Else
                    Return "O"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display name for IntType. Any value outside 0 to 5 is shown as "Order".
    ''' </summary>
    Public ReadOnly Property StrType As String
        Get
            Select Case IntType
                Case 0
                    Return "Order"
                Case 1
                    Return "Credit"
                Case 2
                    Return "Labels"
                Case 3
                    Return "Pre-book"
                Case 4
                    Return "Retail Inventory"
                Case 5
                    Return "Template"
                Case Else
                    Return "Order"
            End Select
        End Get
    End Property

    Public Property DblTotal As Double
        Get
            Return mdblTotal
        End Get
        Set(ByVal Value As Double)
            mdblTotal = Value
        End Set
    End Property
#End Region


#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads the backing fields directly, not the properties, so it neither runs ValidateSlsrep nor
    ''' creates objects.
    ''' </summary>
    Public Function DebugPrint() As String
        Dim lstr As String = ""
        Try
            lstr = "Instances: " & ObjSettings.intOrderInstance & vbCrLf
            lstr &= "OrderID:   " & mintOrderID.ToString & vbCrLf
            lstr &= "EntryDt:   " & mstrEntryDt & vbCrLf
            lstr &= "EntryTm:   " & mstrEntryTm & vbCrLf
            lstr &= "Whse:      " & mstrWhse & vbCrLf
            lstr &= "Slsrep:    " & mstrSlsrep & vbCrLf
            lstr &= "CustNum:   " & mstrCustNum & vbCrLf
            lstr &= "ShipTo:    " & mstrShipTo & vbCrLf
            lstr &= "Message:   " & mstrMessage & vbCrLf
            lstr &= "CreateDt:  " & mstrCreateDt & vbCrLf
            lstr &= "Route:     " & mstrRoute & vbCrLf
            lstr &= "PONum:     " & mstrPONum & vbCrLf
            lstr &= "Source:    " & mstrSource & vbCrLf
            lstr &= "DefaultCR: " & mstrDefaultCR & vbCrLf
            lstr &= "ShipDate:  " & mstrShipDate & vbCrLf
            lstr &= "Status:    " & mintStatus.ToString & vbCrLf
            lstr &= "Type:      " & mintType.ToString & vbCrLf
            lstr &= "Total:     " & mdblTotal.ToString & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try
        Return lstr
    End Function

    ''' <summary>
    ''' In salesman mode it fills a StrNull or blank salesman number from ObjSettings.StrSlsmnNo and
    ''' keeps a non-blank one. In every other mode it clears the value, so a salesman number loaded
    ''' from the database is dropped on the first read of StrSlsrep. An exception also clears it,
    ''' and the getter ignores the return value.
    ''' </summary>
    Private Function ValidateSlsrep() As String
        Try
            'Mode: RFID = 0, Scanner = 1, Touch = 2
            If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteSalesman Then
                ' Both StrNull and whitespace-only text count as missing.
                If mstrSlsrep = StrNull Then
                    mstrSlsrep = ObjSettings.StrSlsmnNo
                ElseIf mstrSlsrep.Trim.Length = 0 Then
                    mstrSlsrep = ObjSettings.StrSlsmnNo
                End If
            Else
                mstrSlsrep = ""
            End If
            Return True
        Catch ex As Exception
            mstrSlsrep = ""
            Return False
        End Try
    End Function


#Region "Load Order"

    ''' <summary>
    ''' Replaces the table with the ORDERS rows for the given ID and copies the first one into the
    ''' fields through InternalFill. When no row matches, the fields keep their earlier values and
    ''' True is still returned. Only a failed fill or a database error returns False.
    ''' </summary>
    Public Function LoadOrder(ByVal pintOrderID As Integer) As Boolean
        Try
            ResetDT()
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand
                ' The column names match the keys InternalFill reads. DataRow lookup by name falls
                ' back to a case-insensitive match, so "status" and "Status", and "total" and
                ' "Total", resolve to the same column.
                lstrSQL = "Select OrderID,EntryDt,EntryTm,Whse,Slsrep,CustNum,ShipTo,Message,CreateDt,Route,PONum,Source,DefaultCR,ShipDate,status,Type,total " & _
                    "from ORDERS WHERE OrderID = " & pintOrderID.ToString
                lcmd.CommandText = lstrSQL
                Dim lobjReader As SQLiteDataReader = lcmd.ExecuteReader()
                mdt.Load(lobjReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                ' Only the first returned row is copied into the fields.
                If mdt.Rows.Count >= 1 Then
                    ' The thrown "No data" is caught below and replaces the more specific message
                    ' InternalFill left in mstrError.
                    If Not InternalFill(mdt.Rows(0)) Then
                        Throw New Exception("No data")
                    End If
                End If
                lcmd.Dispose()
            End Using

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadOrder " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies one ORDERS row into the fields in order. The required columns fail on a missing
    ''' column or DBNull, because CStr and CInt throw on those. The fill then returns False with the
    ''' fields assigned so far already changed. DefaultCR, ShipDate and ShipTo are each read in
    ''' their own Try, so a missing or null value leaves them empty instead of failing the load.
    ''' </summary>
    Private Function InternalFill(ByVal pdr As DataRow) As Boolean
        Try
            mintOrderID = CInt(pdr.Item("OrderID"))
            mstrEntryDt = CStr(pdr.Item("EntryDt"))
            mstrEntryTm = CStr(pdr.Item("EntryTm"))
            mstrWhse = CStr(pdr.Item("Whse"))
            mstrSlsrep = CStr(pdr.Item("Slsrep"))
            mstrCustNum = CStr(pdr.Item("CustNum"))
            mstrMessage = CStr(pdr.Item("Message"))
            mstrCreateDt = CStr(pdr.Item("CreateDt"))
            mstrRoute = CStr(pdr.Item("Route"))
            mstrPONum = CStr(pdr.Item("PONum"))
            mstrSource = CStr(pdr.Item("Source"))
            mintStatus = CInt(pdr.Item("Status"))
            mintType = CInt(pdr.Item("Type"))

            ' Each optional field is cleared first, so a failed read leaves it empty rather than
            ' holding the previous order's value.
            mstrDefaultCR = ""
            Try
                mstrDefaultCR = CStr(pdr.Item("DefaultCR"))
            Catch ex As Exception
                'ignore fields.
            End Try
            mstrShipDate = ""
            Try
                mstrShipDate = CStr(pdr.Item("ShipDate"))
            Catch ex As Exception
                'ignore fields.
            End Try
            mstrShipTo = ""
            Try
                mstrShipTo = CStr(pdr.Item("ShipTo"))
            Catch ex As Exception
                'ignore fields.
            End Try

            mstrDefaultCR = ""
            Try
                mstrDefaultCR = CStr(pdr.Item("DefaultCR"))
            Catch ex As Exception
                'ignore fields.
            End Try
            ' Total is read last and is required, so a null total fails the whole fill after every
            ' other field has already been assigned.
            mdblTotal = CDbl(pdr.Item("Total"))
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Discards the current lines and loads fresh ones for this order's ID, warehouse and type.
    ''' Call it after LoadOrder so those fields describe the right order. The result is whatever
    ''' LoadLinesByOrderID returns.
    ''' </summary>
    Public Function LoadLines() As Boolean
        Try
            If ObjLines IsNot Nothing Then
                ObjLines.Cleanup()
                ObjLines = Nothing
            End If
            ' A new instance is assigned right after the old one is cleared, so later reads of
            ' ObjLines get the freshly loaded lines.
            ObjLines = New ClsSQLOrderLines
            Return ObjLines.LoadLinesByOrderID(mintOrderID, mstrWhse, mintType)
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadLines " & mstrError)
            Return False
        End Try
    End Function

#End Region


#Region "Save Order"
    ''' <summary>
    ''' An order ID above zero means an existing row to update, and zero or less means a new row to
    ''' insert. For example, a freshly constructed order has ID 0 and goes to InternalCreateOrder.
    ''' </summary>
    Public Function SaveOrder() As Boolean
        Try
            If Val(mintOrderID) > 0 Then
                If Not InternalUpdateOrder() Then
                    ' The update's own message is kept inside the new one, which the Catch below
                    ' stores in mstrError.
                    Throw New Exception("Could not update Order: " & mstrError)
                End If
            Else
                If InternalCreateOrder() = False Then
                    Throw New Exception(mstrError)
                End If
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


#End Region

#Region "Save as template"
    ''' <summary>
    ''' Passes only this order's ID to ClsSQLOrders.CopyOrderAsTemplate. The field values held by
    ''' this instance are not handed over.
    ''' </summary>
    Public Function SaveOrderAsTemplate() As Boolean
        Try
            Dim lobjOrders As New ClsSQLOrders
            If lobjOrders.CopyOrderAsTemplate(Me.mintOrderID) = False Then
                Throw New Exception("Could save order as template")
            End If
            AddToLog("Saved Order as template: " & vbCrLf)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region "Create Order"
    ''' <summary>
    ''' Inserts a new ORDERS row built from ObjSettings.ObjSelOrder, not from this instance's own
    ''' fields, then reloads that selected order from the new row. Defaults are applied to the
    ''' selected order first: warehouse from the customer's branch, else the settings default, else
    ''' "1"; salesman from settings when blank; two spaces for an empty ship-to; and today's MMddyy
    ''' as the create date. A blank customer number stops the save with a message.
    ''' </summary>
    Private Function InternalCreateOrder() As Boolean
        Try
            Dim lintResults As Integer = 0
            Dim lstrSQL As String
            Dim lintOrderID As Integer = 0

            'Check for key fields
            If ObjSettings.ObjSelOrder.StrCustNum.Trim.Length = 0 Then
                Throw New Exception("Select a customer before saving.")
            End If

            ' Reading ObjCustomer may load the customer from the database when the selected
            ' order's customer number has changed.
            If ObjSettings.ObjSelOrder.ObjCustomer.StrBranch.Trim.Length > 0 Then
                ObjSettings.ObjSelOrder.StrWhse = ObjSettings.ObjSelOrder.ObjCustomer.StrBranch
            Else
                If ObjSettings.StrDefaultWarehouse.Trim.Length = 0 Then
                    ObjSettings.ObjSelOrder.StrWhse = "1"
                Else
                    ObjSettings.ObjSelOrder.StrWhse = ObjSettings.StrDefaultWarehouse
                End If
            End If

            ' The selected order's StrSlsrep is read again when @SR is bound, so ValidateSlsrep
            ' runs once more at that point and decides the stored value.
            If ObjSettings.ObjSelOrder.StrSlsrep.Trim.Length = 0 Then
                If ObjSettings.StrSlsmnNo.Trim.Length = 0 Then
                    ObjSettings.ObjSelOrder.StrSlsrep = ""
                Else
                    ObjSettings.ObjSelOrder.StrSlsrep = ObjSettings.StrSlsmnNo
                End If
            End If

            ' Two spaces fill the two-character ship-to field of the header record.
            If ObjSettings.ObjSelOrder.StrShipTo = "" Then
                ObjSettings.ObjSelOrder.StrShipTo = "  "
            End If
            If ObjSettings.ObjSelOrder.StrCreateDt = "" Then
                ObjSettings.ObjSelOrder.StrCreateDt = Today.Date().ToString
            End If
            ' Always overwrites the create date with today's date as MMddyy. Month and day get a
            ' leading zero, and Substring(2, 2) keeps the last two digits of the four-digit year,
            ' so month 7, day 9 gives "0709" followed by the year's last two digits.
            ObjSettings.ObjSelOrder.StrCreateDt = CStr(Month(Today.Date())).PadLeft(2, "0") & CStr(Today.Day).PadLeft(2, "0") & CStr(Year(Today.Date())).ToString.Substring(2, 2)
            ' OrderID is not in the column list, so the database assigns it. EntryDt and EntryTm
            ' are not written by this insert.
            lstrSQL = "INSERT INTO ORDERS (Whse, Slsrep, CustNum, ShipTo, Message, CreateDt, Route, PONum, Source, DefaultCR, ShipDate, status, type, total) " &
                "VALUES (@W,@SR,@CN,@SH,@M,@CD,@R,@PO,@SOU,@CR,@SD,@ST,@TY,@TOT); "

            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand
                ' The insert and the read of the new ID share one connection and one transaction,
                ' so the ID is read before the commit.
                Using lobjTrans = lobjConnection.BeginTransaction
                    lcmd.CommandText = lstrSQL
                    lcmd.Parameters.AddWithValue("@W", ObjSettings.ObjSelOrder.StrWhse)
                    lcmd.Parameters.AddWithValue("@SR", ObjSettings.ObjSelOrder.StrSlsrep)
                    lcmd.Parameters.AddWithValue("@CN", ObjSettings.ObjSelOrder.StrCustNum)
                    lcmd.Parameters.AddWithValue("@SH", ObjSettings.ObjSelOrder.StrShipTo)
                    lcmd.Parameters.AddWithValue("@M", ObjSettings.ObjSelOrder.StrMessage)
                    lcmd.Parameters.AddWithValue("@CD", ObjSettings.ObjSelOrder.StrCreateDt)
                    lcmd.Parameters.AddWithValue("@R", ObjSettings.ObjSelOrder.StrRoute)
                    lcmd.Parameters.AddWithValue("@PO", ObjSettings.ObjSelOrder.StrPONum)
                    lcmd.Parameters.AddWithValue("@SOU", ObjSettings.ObjSelOrder.StrSource)
                    lcmd.Parameters.AddWithValue("@CR", ObjSettings.ObjSelOrder.StrDefaultCR)
                    lcmd.Parameters.AddWithValue("@SD", ObjSettings.ObjSelOrder.StrShipDate)
                    lcmd.Parameters.AddWithValue("@ST", ObjSettings.ObjSelOrder.IntStatus)
                    lcmd.Parameters.AddWithValue("@TY", ObjSettings.ObjSelOrder.IntType)
                    lcmd.Parameters.AddWithValue("@TOT", ObjSettings.ObjSelOrder.DblTotal)
                    ' If the insert throws, lintResults stays 0, so the branch below rolls back.
                    ' The function then returns False through lintOrderID 0, with mstrError
                    ' holding the message.
                    Try
                        lintResults = lcmd.ExecuteNonQuery()
                    Catch ex As Exception
                        mstrError = ex.Message
                        AddToLog(" *** : Couldn't save order :" & mstrError)
                        InternalCreateOrder = False
                    End Try

                    If lintResults = 1 Then
                        ' The new ID is taken as the largest OrderID in the table, read inside the
                        ' still-open transaction.
                        lcmd.CommandText = "SELECT max(orderID) FROM Orders "
                        lintOrderID = CInt(lcmd.ExecuteScalar)
                        lobjTrans.Commit()
                    Else
                        lobjTrans.Rollback()
                    End If
                    lcmd.Dispose()
                    lcmd = Nothing
                End Using
            End Using
            ' Reloading sets the selected order's ID, so a later SaveOrder on it updates that row
            ' instead of inserting another.
            If lintOrderID > 0 Then
                ObjSettings.ObjSelOrder.LoadOrder(lintOrderID)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : Couldn't save order :" & mstrError)
            Return False
        End Try
    End Function
#End Region

#Region "Update Order"
    ''' <summary>
    ''' Writes the selected order's fields back to its row, but only while that row's status is
    ''' below 2. A row already marked 2 by MoveLocalRCVFile or 9 by DeleteOrder is left as it is,
    ''' yet True is still returned because the affected row count is not read. CreateDt, EntryDt and
    ''' EntryTm are not in the SET list, so they keep their stored values.
    ''' </summary>
    Private Function InternalUpdateOrder() As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand
                Using lobjTrans = lobjConnection.BeginTransaction
                    lstrSQL = "Update ORDERS set Whse = @W, Slsrep= @SR, CustNum= @CN, ShipTo= @SH, Message= @M, " &
                            "Route= @RT, PONum= @PO, Source= @SOU, DefaultCR= @CR, ShipDate= @SD, status= @ST, " &
                            "type= @TY, total= @TOT " &
                            "WHERE OrderID = @ID and Status < 2 "
                    ' Values equal to StrNull get the same defaults InternalCreateOrder uses for
                    ' warehouse, salesman and ship-to, and the PO number becomes empty text.
                    If ObjSettings.ObjSelOrder.StrWhse = StrNull Then
                        If ObjSettings.StrDefaultWarehouse.Trim.Length = 0 Then
                            ObjSettings.ObjSelOrder.StrWhse = "1"
                        Else
                            ObjSettings.ObjSelOrder.StrWhse = ObjSettings.StrDefaultWarehouse
                        End If
                    End If
                    If ObjSettings.ObjSelOrder.StrSlsrep = StrNull Then
                        If ObjSettings.StrSlsmnNo.Trim.Length = 0 Then
                            ObjSettings.ObjSelOrder.StrSlsrep = ""
                        Else
                            ObjSettings.ObjSelOrder.StrSlsrep = ObjSettings.StrSlsmnNo
                        End If
                    End If
                    If ObjSettings.ObjSelOrder.StrShipTo = StrNull Then
                        ObjSettings.ObjSelOrder.StrShipTo = "  "
                    End If
                    If ObjSettings.ObjSelOrder.StrPONum = StrNull Then
                        ObjSettings.ObjSelOrder.StrPONum = ""
                    End If
                    lcmd.Parameters.AddWithValue("@W", ObjSettings.ObjSelOrder.StrWhse)
                    lcmd.Parameters.AddWithValue("@SR", ObjSettings.ObjSelOrder.StrSlsrep)
                    lcmd.Parameters.AddWithValue("@CN", ObjSettings.ObjSelOrder.StrCustNum)
                    lcmd.Parameters.AddWithValue("@SH", ObjSettings.ObjSelOrder.StrShipTo)
                    lcmd.Parameters.AddWithValue("@M", ObjSettings.ObjSelOrder.StrMessage)
                    lcmd.Parameters.AddWithValue("@RT", ObjSettings.ObjSelOrder.StrRoute)
                    lcmd.Parameters.AddWithValue("@PO", ObjSettings.ObjSelOrder.StrPONum)
                    lcmd.Parameters.AddWithValue("@SOU", ObjSettings.ObjSelOrder.StrSource)
                    lcmd.Parameters.AddWithValue("@CR", ObjSettings.ObjSelOrder.StrDefaultCR)
                    lcmd.Parameters.AddWithValue("@SD", ObjSettings.ObjSelOrder.StrShipDate)
                    lcmd.Parameters.AddWithValue("@ST", ObjSettings.ObjSelOrder.IntStatus)
                    lcmd.Parameters.AddWithValue("@TY", ObjSettings.ObjSelOrder.IntType)
                    lcmd.Parameters.AddWithValue("@TOT", ObjSettings.ObjSelOrder.DblTotal)
                    ' The WHERE clause is keyed on the selected order's ID, so the row changed is
                    ' the global selection's, whichever instance makes the call.
                    lcmd.Parameters.AddWithValue("@ID", ObjSettings.ObjSelOrder.IntOrderID)
                    lcmd.CommandText = lstrSQL
                    lcmd.ExecuteNonQuery()
                    lcmd.Dispose()
                    lcmd = Nothing
                    lobjTrans.Commit()
                End Using
            End Using
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : Couldn't save order :" & mstrError)
            Return False
        End Try
    End Function

#End Region


#Region "Change order elements"

    ''' <summary>
    ''' Writes only the Type column for the selected order's ID. This instance's mintType is not
    ''' changed, so reload to see the new type. The values are placed into the text by Replace: for
    ''' example, ID 42 and type 3 give " Update Orders Set Type = 3 Where OrderID = 42 ".
    ''' </summary>
    Public Function ChangeOrderType(ByVal pintType As Integer) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set Type = :T Where OrderID = :O "
                lstrSQL = lstrSQL.Replace(":O", ObjSettings.ObjSelOrder.IntOrderID.ToString)
                lstrSQL = lstrSQL.Replace(":T", pintType)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like every Change method here, it opens its own connection without a transaction. It has no
    ''' Status filter, so it also changes sent or deleted orders, and it returns True even when no
    ''' row matches the ID.
    ''' </summary>
    Public Function ChangeMessage(ByVal pstrMessage As String) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set Message = @M Where OrderID = @O "
                lcmd.Parameters.AddWithValue("@O", ObjSettings.ObjSelOrder.IntOrderID)
                lcmd.Parameters.AddWithValue("@M", pstrMessage)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the stored route of the selected order. For orders and templates, CreateHeaderRecord
    ''' writes this value cut or padded to six characters.
    ''' </summary>
    Public Function ChangeRoute(ByVal pstr As String) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set Route = @R Where OrderID = @O "
                lcmd.Parameters.AddWithValue("@O", ObjSettings.ObjSelOrder.IntOrderID)
                lcmd.Parameters.AddWithValue("@R", pstr)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the stored PO number of the selected order. The header writes it cut or padded to 22
    ''' characters.
    ''' </summary>
    Public Function ChangePONum(ByVal pstr As String) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set PONum = @PO Where OrderID = @O "
                lcmd.Parameters.AddWithValue("@O", ObjSettings.ObjSelOrder.IntOrderID)
                lcmd.Parameters.AddWithValue("@PO", pstr)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the stored ship date of the selected order. For prebook orders the header message
    ''' includes it only when it is exactly six characters long.
    ''' </summary>
    Public Function ChangeShipDate(ByVal pstr As String) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set ShipDate = @SD Where OrderID = @O "
                lcmd.Parameters.AddWithValue("@O", ObjSettings.ObjSelOrder.IntOrderID)
                lcmd.Parameters.AddWithValue("@SD", pstr)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the stored warehouse of the selected order, which LoadLines passes on when loading
    ''' lines.
    ''' </summary>
    Public Function ChangeWhse(ByVal pstr As String) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set Whse = @W Where OrderID = @O "
                lcmd.Parameters.AddWithValue("@O", ObjSettings.ObjSelOrder.IntOrderID)
                lcmd.Parameters.AddWithValue("@W", pstr)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the DefaultCR column. For credit orders, CreateHeaderRecord builds the route as "CR"
    ''' plus this value when it is one character long.
    ''' </summary>
    Public Function ChangeReason(ByVal pstr As String) As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand

                lstrSQL = " Update Orders Set DefaultCR = @CR Where OrderID = @O "
                lcmd.Parameters.AddWithValue("@O", ObjSettings.ObjSelOrder.IntOrderID)
                lcmd.Parameters.AddWithValue("@CR", pstr)
                lcmd.CommandText = lstrSQL
                lcmd.ExecuteNonQuery()
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Builds the export file from the header and then the detail lines. The lines are checked
    ''' first, so an order with no lines writes nothing and this returns False.
    ''' </summary>
    Public Function SaveToRCVFile(ByVal pstrRCVFilename As String) As Boolean
        Try
            mstrError = ""
            Dim lstrLocalExportPath As String = ObjSettings.StrLocalExportPath
            Dim lstrRecord As String = ""
            mstrError = ""
            ' The export folder from settings is created when missing, but the file is written to
            ' whatever full path the caller passes.
            If Directory.Exists(lstrLocalExportPath) = False Then
                Directory.CreateDirectory(lstrLocalExportPath)
            End If
            lstrRecord = ObjLines.CreateDetailRecord(mintType)
            If lstrRecord.Trim.Length = 0 Then
                Throw New Exception("No lines found on order")
            End If
            ' AppendAllText creates the file when absent and otherwise adds to its end, so several
            ' calls stack orders one after another, each header just before its lines. If
            ' CreateHeaderRecord fails it returns empty text, and only the lines are appended.
            File.AppendAllText(pstrRCVFilename, CreateHeaderRecord() & lstrRecord)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one header line: "H", salesman (6, left-justified), "00", customer (6, zero-filled on
    ''' the left), ship-to (2), message (23), create date (6), route (6), PO (22), the source flag,
    ''' then CRLF. That is 1+6+2+6+2+23+6+6+22+1 = 75 characters before CRLF with a one-character
    ''' source. PadRight and PadLeft never shorten text, so a longer salesman, customer or ship-to
    ''' value is written at full length and shifts the later fields.
    ''' </summary>
    Private Function CreateHeaderRecord() As String
        Try
            Dim lstrPiece As String = ""
            Dim lstrRecord As String = "H"
            '1. Salesman number
            Try
                ' Reading StrSlsrep runs ValidateSlsrep, so outside salesman mode this field
                ' becomes six spaces.
                lstrPiece = StrSlsrep
                lstrPiece = lstrPiece.PadRight(mintSlsmnNoLength, " ")
                lstrRecord += lstrPiece
            Catch ex As Exception
                lstrRecord += "      "
            End Try
            '2. 2 zeroes
            lstrRecord &= "00"
            '3. Customer Number 6 char
            Try
                lstrPiece = StrCustNum
                ' Zero-fills on the left, so "123" becomes "000123".
                lstrPiece = lstrPiece.PadLeft(mintCustNumberLength, "0")
                lstrRecord += lstrPiece
            Catch ex As Exception
                lstrRecord += "000000"
            End Try
            '4. 2 char ship to
            Try
                lstrPiece = StrShipTo
                ' PadRight with no character pads with spaces, so an empty ship-to becomes two
                ' spaces.
                lstrPiece = lstrPiece.PadRight(mintShipToLength)
                lstrRecord += lstrPiece
            Catch ex As Exception
                lstrRecord += "  "
            End Try

            '5. 23 char message
            Try
                ' For type 3, the prefix goes only into the record, not into mstrMessage, so
                ' building the header again does not add it twice. When there is no 6-character
                ' ship date, "SHIP 000000" takes 11 of the 23 characters, which leaves 12 for the
                ' message text.
                Dim lstrMessage As String = mstrMessage
                Select Case mintType
                    Case 3   'Prebook
                        ' For example, a six-character ship date with message "RUSH" gives "SHIP
                        ' ", the date and "RUSH", 15 characters padded to 23.
                        If StrShipDate.Trim.Length = 6 Then
                            lstrMessage = "SHIP " & StrShipDate & mstrMessage
                        Else
                            lstrMessage = "SHIP 000000" & mstrMessage
                        End If
                    Case 0   'Order
                    Case 1   'Credit
                    Case 2   'Labels
                    Case 4   'Retail Inventory
                    Case 5   'Template
                    Case Else
                        'no action - message unchanged.
                End Select
                ' Text over 23 characters is cut, so the message's tail is lost first once a
                ' prebook prefix is added.
                If lstrMessage.Length > mintMessageLength Then
                    lstrPiece = lstrMessage.Substring(0, mintMessageLength)
                Else
                    lstrPiece = lstrMessage
                End If
                lstrPiece = lstrPiece.PadRight(mintMessageLength)
                lstrRecord += lstrPiece
            Catch ex As Exception
                lstrRecord += "                      "
            End Try

            '6. create date - 6 characters
            Try
                ' A stored six-character date is used as is. Anything else, such as the
                ' culture-formatted default set at construction, is replaced by today's MMddyy.
                If Me.mstrCreateDt.Trim.Length = 6 Then
                    lstrPiece = mstrCreateDt
                Else
                    Dim ldteNow As DateTime = Now()
                    lstrPiece = ldteNow.Month.ToString.PadLeft(2, "0") & ldteNow.Day.ToString.PadLeft(2, "0") & ldteNow.Year.ToString.Substring(2, 2)
                End If
                lstrRecord += lstrPiece
            Catch ex As Exception
                lstrRecord += "      "
            End Try

            '7. Route field - pull from order entity, six characters, left justified 
            Try
                ' Credits (type 1) get "CR" plus a one-character DefaultCR, else "CR" plus a
                ' one-character route; a three-character route is kept, and anything else becomes
                ' "CR0". Labels, prebook and retail inventory get fixed codes, while orders and
                ' templates keep their route. These assignments change mstrRoute itself, so the
                ' object keeps the new route after the header is built. For example, DefaultCR "5"
                ' gives "CR5".
                If mstrRoute = StrNull Then
                    mstrRoute = ""
                End If
                Select Case IntType
                    Case 1
                        If mstrDefaultCR.Trim.Length = 1 Then
                            mstrRoute = "CR" & mstrDefaultCR
                        Else
                            If mstrRoute.Trim.Length = 1 Then
                                mstrRoute = "CR" & mstrRoute
                            Else
                                If Me.mstrRoute.Trim.Length = 3 Then
                                    'CR038 
                                Else
                                    mstrRoute = "CR0"
                                End If
                            End If
                        End If
                    Case 2
                        mstrRoute = "LABEL"
                    Case 3
                        mstrRoute = "PREBOK"
                    Case 4
                        mstrRoute = "RTLINV"
                    Case 0 'Order
                    Case 5 'Template
                End Select
                ' "PREBOK" and "RTLINV" are exactly six characters. "LABEL" and "CR5" are padded
                ' with spaces to six.
                If mstrRoute.Length > mintRouteLength Then
                    lstrPiece = mstrRoute.Substring(0, mintRouteLength)
                Else
                    lstrPiece = mstrRoute
                End If
                lstrPiece = lstrPiece.PadRight(mintRouteLength)
                lstrRecord += lstrPiece
            Catch ex As Exception
                lstrRecord += "      "
            End Try

            '8. PO Number - 22 character, left justified.
            Try
                Dim lstrPO As String = ""
                ' A PO over 22 characters is cut. An empty PO becomes the order ID for two
                ' specific host usernames and otherwise stays empty, which pads to 22 spaces.
                If StrPONum.Length > mintPONumberLength Then          'truncate if longer than 22.
                    lstrPO = StrPONum.Substring(0, mintPONumberLength)
                ElseIf StrPONum.Length = 0 Then
                    If gobjSettings.StrHostUsername = "100001" Then
                        lstrPO = Me.IntOrderID.ToString
                    ElseIf gobjSettings.StrHostUsername = "100002" Then
                        lstrPO = Me.IntOrderID.ToString
                    End If
                Else
                    lstrPO = StrPONum
                End If
                lstrPO = lstrPO.PadRight(mintPONumberLength)
                lstrRecord += lstrPO
            Catch ex As Exception
                lstrRecord += "                      "
            End Try
            '9.Source Flag "D" or "F"
            lstrRecord += StrSource
            lstrRecord += vbCrLf
            Return lstrRecord
        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Marks the order instead of removing it: status 9 keeps the row but puts it outside the
    ''' Status &lt; 2 filters of InternalUpdateOrder and MoveLocalRCVFile. It returns True even when
    ''' no row matched; only the log tells the two cases apart.
    ''' </summary>
    Public Function DeleteOrder() As Boolean
        Try
            Dim lstrSQL As String
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand
                lstrSQL = "Update Orders Set status = 9 Where OrderID = " & mintOrderID.ToString
                lcmd.CommandText = lstrSQL

                If lcmd.ExecuteNonQuery() = 1 Then
                    AddToLog(" Deleted Order: " & mintOrderID.ToString)
                Else
                    AddToLog(" Couldn't delete Order: " & mintOrderID.ToString)
                End If
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DeleteOrder " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends just this order. It empties the local RCV file, writes this order into it, uploads the
    ''' file through ObjSettings.ObjHostServer, then marks the order as sent with status 2.
    ''' lstrOrders holds a comma-separated list, here of one ID, which is the form MoveLocalRCVFile
    ''' splits.
    ''' </summary>
    Public Function SendCurrentOrder() As Boolean
        Dim lstrMsg As String = ""
        Dim lstrOrders As String = ""
        Try
            If CreateLocalRCVFile() = False Then
                Throw New Exception("Could not create local RCV file. " & mstrError)
            End If
            ' If writing fails, lstrOrders stays empty. Nothing is sent, MoveLocalRCVFile returns
            ' at once, and the function returns False after showing the error message.
            If SaveToRCVFile(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename) = False Then
                lstrMsg &= "***Error Order: " & mintOrderID & " (" & StrError & ")" & vbCrLf
            Else
                If lstrOrders.Trim.Length = 0 Then
                    lstrOrders = IntOrderID
                Else
                    lstrOrders &= "," & IntOrderID
                End If
            End If
            If lstrOrders.Trim.Length > 0 Then
                ' The upload runs only when an order was written, so a failed write never sends an
                ' empty file.
                If ObjSettings.ObjHostServer.SendLocalRCVFile() = False Then
                    Throw New Exception("Could not send file. " & ObjSettings.ObjHostServer.StrError)
                End If
            End If
            ' This runs after a successful upload. If it fails the order has already gone out
            ' while still below status 2, so the user is told to delete it by hand to avoid
            ' sending it twice.
            If MoveLocalRCVFile(lstrOrders) = False Then
                MsgBox("Sent but could not saved to history. To avoid a duplicate orders, you need to delete this order manually. IT HAS BEEN SENT IN")
                Throw New Exception("Sent but could not saved to history. " & mstrError)
            End If
            ' lstrMsg is filled only when writing the order failed, so this shows that error and
            ' returns False.
            If lstrMsg.Trim.Length > 0 Then
                MsgBox(lstrMsg)
                Return False
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : SendCurrentOrder " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the export folder exists and leaves an empty RCV file at the path from settings,
    ''' so SaveToRCVFile's appends start from nothing. It must run before SaveToRCVFile when only
    ''' the current orders should be sent.
    ''' </summary>
    Public Function CreateLocalRCVFile() As Boolean
        Try
            Dim lstr As String
            Dim lstrMsg As String = ""
            If Directory.Exists(ObjSettings.StrLocalExportPath) = False Then
                lstrMsg &= "Creating Directory. "
                Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
            End If
            If File.Exists(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename) Then
                lstrMsg &= "File exists so delete it. "
                File.Delete(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename)
            End If
            lstr = ""
            File.WriteAllText(ObjSettings.StrLocalExportPath & gstrPathSep & ObjSettings.StrRCVFilename, lstr)
            lstrMsg &= "Create an empty file. "
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function MoveLocalRCVFile(ByVal pstrOrdersToSend As String) As Boolean
        Try
            If pstrOrdersToSend.Trim.Length = 0 Then
                Return True
            End If
            Dim lstrSQL As String
            Dim lintResults As Integer
            Using lobjConnection As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                lobjConnection.Open()
                Dim lcmd As SQLiteCommand = lobjConnection.CreateCommand
                Dim lstrIDs() As String = pstrOrdersToSend.Split(","c)
                Dim lstrParams As String = ""
                For lintIndex As Integer = 0 To lstrIDs.Length - 1
                    If lintIndex > 0 Then
                        lstrParams &= ","
                    End If
                    lstrParams &= "@ID" & lintIndex.ToString
                    lcmd.Parameters.AddWithValue("@ID" & lintIndex.ToString, lstrIDs(lintIndex).Trim)
                Next
                ' Status < 2 keeps deleted orders (status 9) from being turned back into sent
                ' ones. True is returned even when no row changes; only the log shows the count.
                lstrSQL = "Update Orders Set Status = 2 Where OrderID in (" & lstrParams & ") and Status < 2 "
                lcmd.CommandText = lstrSQL
                lintResults = lcmd.ExecuteNonQuery()
                If lintResults > 0 Then
                    AddToLog("Orders moved to history: " & lintResults.ToString)
                Else
                    AddToLog("Orders could not be moved: " & lintResults.ToString)
                End If
                lcmd.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : MoveLocalRCVFile " & mstrError)
            Return False
        End Try
    End Function

#End Region

End Class
