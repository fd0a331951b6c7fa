Imports System.Data.SQLite
Imports System.ComponentModel

Public Class ClsSQLItems
    '
    ' This class holds an array(datatable) of sqlItem
    '
    '------- begin Standard code
    '
    '   Declare, Get and Set mstrError and mstrMessage
    '   These are used for all error and messages
    '
    Private mstrError As String = ""
    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(ByVal value As String)
            mstrError = value
        End Set
    End Property
    Private mstrMessage As String = ""
    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal value As String)
            mstrMessage = value
        End Set
    End Property
    '--
    '
    '   Declare, Get, Set and clear a log
    '
    Private mstrLog As String = ""
    Public Property StrLog As String
        Get
            StrLog = mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property
    '
    '   Clears the log(can be called from outside)
    '
    Function ClearLog() As Boolean
        Try
            '
            '   Clear
            '
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    '
    '   Adds a message to the log
    '   and follows it with a crlf
    Private Sub AddToLog(ByVal pstrMessage As Object)
        Try
            '
            '   Add message to the log
            '
            '   All messages get logged
            '
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
        '
    End Sub
    '
    '
    ' ------- end of standard code
    '
    Public Sub New()
        '
        '   Clears the log and add current message
        ClearLog()
        AddToLog("clsSQLItems: New")
        ' keep track of the number of instances of this current class
        objSettings.intItemsInstance += 1
        ' Add new data table
        If mdt Is Nothing Then mdt = New DataTable
        If Me.mobjSelItem Is Nothing Then Me.mobjSelItem = New ClsSQLItem
    End Sub
    '
    '   Clean up any instances here
    '   called on Form_Closing
    '   and Form_Closed
    '   It's possible that there may be more than 1 instance
    '   depending on how the class is initiated and terminated
    '
    '   use the log to track instances
    '
    Public Sub Cleanup()
        '
        '   Error Trap
        Try
            AddToLog("clsSQLItems: Cleanup")
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    '
    '   Public Event to post message to the user interface
    '   must also have a call to RaiseEvent to send a message
    '
    Public Event DisplayUIMessage(ByVal pstrMessage As String)
    '   string variables used to send structured data back
    '   and forth between this class and the Form decisions on 
    '   which UI are to be displayed
    ' -- Holds selItem Data Members on the UI --
    ' --->  Holds a Items Data Table for use and an int Count from Dt
    ' -- mdt is the data table, mintCount is the Dt's row count
    '   since every field is in a column this may be redundant but it makes sending messages
    'back an forth between classes much easier and is more object oriented
    '
    '   mdt is of Type DataTable
    '
    '   namespace System.Data.DataTable
    '
    '   Start to define a variable with a field name
    Private mdt As DataTable
    Public Property Dt() As DataTable
        ' Get and set a Data Table using a variable
        Get
            Return Me.mdt
        End Get
        Set(Value As DataTable)
            mdt = Value
        End Set
    End Property
    '
    '   Returns the number of rows in the datatable
    '   if the the datatable is nothing the trap code intercepts
    '   and return 0 as the value
    '
    Private mintCount As Integer = 0
    Public ReadOnly Property IntCount() As Integer
        Get
            '
            ' Read only count
            '
            ' error trap
            Try
                Return Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    '
    '   Resets the data table to a new empty one
    '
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
    '
    '   Adds the comma separated columns to the data table
    '
    Private Function LoadColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim strColumns() As String = pstrColumns.Split(","c)
            For intIndex As Integer = 0 To strColumns.Length - 1
                mdt.Columns.Add(strColumns(intIndex))
            Next
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------
    '   Enter feilds to display here use standard types in lower case
    '   when defining a field use words that match the sql field
    '   to preserve the same naming convention
    '---------------------------------------------------------------------
    Private mstrProblemCount As String = ""
    Private mintProblemCount As Integer = 0
    '
    '   as part of the field definitions set a loadItems function
    '   that takes a filter and sortby from the calling class
    '
    '   It if where the filter and sortby will originate
    '   at least at this point so it will be used to generate a 
    '   a command object to generate a data reader
    '   and populate the datatable with a call to the
    '   LoadItems(filter, SortBy) function
    '
    '   Loads the DataTable with all possible addresses
    '   matching the filter and sorted by sortby
    '---------------------------------------------------------------------
    '   Recent order version
    '   returns last the price of the last order for the selected customer
    '---------------------------------------------------------------------
    Public Function LoadItemsSave(ByVal pstrFilter As String, ByVal pstrSortBy As String) As Boolean
        '
        '   read all items and load the data table
        '
        Try
            ' reset datatable
            ResetDT()
            Dim strSQL As String
            ' get Connection
            Using objconnection As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                objconnection.Open()
                ' create command object
                Dim objcommand As SQLiteCommand = objconnection.CreateCommand()
                strSQL = "Select ifNull(L.Qty,0) as Qty,ifNull(case L.Unit when 0 then I.StdSell else L.Unit end,I.StdSell) as Unit"
                strSQL += ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0 end),0) as SSPrice"
                strSQL += ", ifNull(P.U1Retail,0) as Retail"
                strSQL += ",I.Whse,I.ItemNum,I.Item,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4"
                strSQL += ",I.U4SS,I.QM4,I.UPC4,I.RtlPak,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand"
                strSQL += ",I.PHNum"
                strSQL += " from Items I"
                strSQL += " left Join orderlines L on (L.OrderID = " & objSettings.ObjSelOrder.IntOrderID.ToString & "  and L.ItemNum =I.ItemNum)"
                strSQL += " left join price P on (P.CustNum = @CustNum and P.ItemNum = I.ItemNum)"
                strSQL += " Where I.Whse = @Whse "
                If pstrFilter.Trim.Length > 0 Then
                    pstrFilter = pstrFilter.Replace("ItemNum", "I.ItemNum")
                    pstrFilter = pstrFilter.Replace("Status", "I.Status")
                    pstrFilter = pstrFilter.Replace("UPC1", "I.UPC1")
                    pstrFilter = pstrFilter.Replace("UPC2", "I.UPC2")
                    pstrFilter = pstrFilter.Replace("UPC3", "I.UPC3")
                    pstrFilter = pstrFilter.Replace("UPC4", "I.UPC4")
                    strSQL += " and " & pstrFilter
                End If
                ' Add sort by 
                If pstrSortBy.Trim.Length > 0 Then
                    strSQL &= " Order by " & pstrSortBy
                End If
                ' create data reader
                objcommand.CommandText = strSQL        'This is where the command object sql gets put in 
                objcommand.Parameters.AddWithValue("@CustNum", objSettings.ObjSelOrder.StrCustNum & "")
                objcommand.Parameters.AddWithValue("@Whse", objSettings.ObjSelOrder.StrWhse & "")
                Dim objDataReader As SQLiteDataReader = objcommand.ExecuteReader()
                ' Load the data reader into the data table
                mdt.Load(objDataReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                objcommand.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItems " & mstrError)
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------
    '   most recent version
    '  includes all prices and qtys for customer order
    '---------------------------------------------------------------------
    Public Function LoadItems(ByVal pstrFilter As String, ByVal pstrSortBy As String) As Boolean
        '
        '   read all items and load the data table
        '
        Try
            ' reset datatable
            ResetDT()
            Dim strSQL As String
            ' get Connection
            Using objconnection As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                objconnection.Open()
                ' create command object
                Dim objcommand As SQLiteCommand = objconnection.CreateCommand()
                strSQL = "Select I.Item, I.RtlPak, ifNull(P.U1Retail,0.0) as Retail"
                strSQL += ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0.0 end),0.0) as SSPrice"
                strSQL += ", ifNull((case I.U1SS when 'Y' then P.U1Price else 0.0 end),0.0) as U1Price "
                strSQL += ", ifNull((Select sum(L1.qty) from orderlines L1 where L1.orderid = " & objSettings.ObjSelOrder.IntOrderID.ToString & " and L1.itemnum =I.itemnum and (L1.unit = 1 or (L1.unit = 0 and I.StdSell = 1)) ),0) as U1Qty "
                strSQL += ", ifNull((case I.U2SS when 'Y' then P.U2Price else 0.0 end),0.0) as U2Price "
                strSQL += ", ifNull((Select sum(L2.qty) from orderlines L2 where L2.orderid = " & objSettings.ObjSelOrder.IntOrderID.ToString & " and L2.itemnum =I.itemnum and (L2.unit = 2 or (L2.unit = 0 and I.StdSell = 2)) ),0) as U2Qty "
                strSQL += ", ifNull((case I.U3SS when 'Y' then P.U3Price else 0.0 end),0.0) as U3Price "
                strSQL += ", ifNull((Select sum(L3.qty) from orderlines L3 where L3.orderid = " & objSettings.ObjSelOrder.IntOrderID.ToString & " and L3.itemnum =I.itemnum and (L3.unit = 3 or (L3.unit = 0 and I.StdSell = 3)) ),0) as U3Qty "
                strSQL += ", ifNull((case I.U4SS when 'Y' then P.U4Price else 0.0 end),0.0) as U4Price "
                strSQL += ", ifNull((Select sum(L4.qty) from orderlines L4 where L4.orderid = " & objSettings.ObjSelOrder.IntOrderID.ToString & " and L4.itemnum =I.itemnum and (L4.unit = 4 or (L4.unit = 0 and I.StdSell = 4)) ),0) as U4Qty "
                strSQL += ", I.Whse,I.ItemNum,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4"
                strSQL += ", I.U4SS,I.QM4,I.UPC4,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand"
                strSQL += ", I.PHNum"
                strSQL += " from Items I"
                strSQL += " left join price P on (P.CustNum = @CustNum and P.ItemNum = I.ItemNum)"
                strSQL += " Where I.Whse = @Whse "
                If pstrFilter.Trim.Length > 0 Then
                    pstrFilter = pstrFilter.Replace("ItemNum", "I.ItemNum")
                    pstrFilter = pstrFilter.Replace("Status", "I.Status")
                    pstrFilter = pstrFilter.Replace("UPC1", "I.UPC1")
                    pstrFilter = pstrFilter.Replace("UPC2", "I.UPC2")
                    pstrFilter = pstrFilter.Replace("UPC3", "I.UPC3")
                    pstrFilter = pstrFilter.Replace("UPC4", "I.UPC4")
                    strSQL += " and " & pstrFilter
                End If
                ' Add sort by 
                If pstrSortBy.Trim.Length > 0 Then
                    strSQL &= " Order by " & pstrSortBy
                End If
                ' create data reader
                objcommand.CommandText = strSQL        'This is where the command object sql gets put in 
                objcommand.Parameters.AddWithValue("@CustNum", objSettings.ObjSelOrder.StrCustNum & "")
                objcommand.Parameters.AddWithValue("@Whse", objSettings.ObjSelOrder.StrWhse & "")
                Dim objDataReader As SQLiteDataReader = objcommand.ExecuteReader()
                ' Load the data reader into the data table
                mdt.Load(objDataReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                objcommand.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItems2 " & mstrError)
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------
    '   these variables are to be global i.e. available to out side
    '---------------------------------------------------------------------
    '
    '  Properties
    '
    Private mintQtyOnOrder As Integer = 0
    Public Property IntQtyOnOrder() As Integer
        ' variables global to outside
        Get
            Return mintQtyOnOrder
        End Get
        Set(value As Integer)
            Me.mintQtyOnOrder = value
        End Set
    End Property
    Private mstrWhse As String = ""
    Public Property StrWhse() As String
        ' variables global to outside
        Get
            Return mstrWhse
        End Get
        Set(value As String)
            mstrWhse = value
        End Set
    End Property
    Private mstrItemNum As String = "000000"
    Public Property StrItemNum() As String
        ' variables global to outside
        Get
            Return Me.mstrItemNum
        End Get
        Set(value As String)
            Me.mstrItemNum = value
        End Set
    End Property
    Private mstrItem As String = "Not in File"
    Public Property StrItem() As String
        ' variables global to outside
        Get
            Return mstrItem
        End Get
        Set(value As String)
            mstrItem = value
        End Set
    End Property
    Private mstrUM1 As String = "UM1"
    Public Property StrUM1() As String
        ' variables global to outside
        Get
            Return mstrUM1
        End Get
        Set(value As String)
            mstrUM1 = value
        End Set
    End Property
    Private mstrUM2 As String = "UM2"
    Public Property StrUM2() As String
        ' variables global to outside
        Get
            Return mstrUM2
        End Get
        Set(value As String)
            mstrUM2 = value
        End Set
    End Property
    Private mstrUM3 As String = "UM3"
    Public Property StrUM3() As String
        ' variables global to outside
        Get
            Return mstrUM3
        End Get
        Set(value As String)
            mstrUM3 = value
        End Set
    End Property
    Private mstrUM4 As String = "UM4"
    Public Property StrUM4() As String
        ' variables global to outside
        Get
            Return mstrUM4
        End Get
        Set(value As String)
            mstrUM4 = value
        End Set
    End Property
    Private mstrU1SS As String = "Y"
    Public Property StrU1SS() As String
        ' variables global to outside
        Get
            Return mstrU1SS
        End Get
        Set(value As String)
            mstrU1SS = value
        End Set
    End Property
    Private mstrU2SS As String = "Y"
    Public Property StrU2SS() As String
        ' variables global to outside
        Get
            Return mstrU2SS
        End Get
        Set(value As String)
            mstrU2SS = value
        End Set
    End Property
    Private mstrU3SS As String = "N"
    Public Property StrU3SS() As String
        ' variables global to outside
        Get
            Return mstrU3SS
        End Get
        Set(value As String)
            mstrU3SS = value
        End Set
    End Property
    Private mstrU4SS As String = "N"
    Public Property StrU4SS() As String
        ' variables global to outside
        Get
            Return mstrU4SS
        End Get
        Set(value As String)
            mstrU4SS = value
        End Set
    End Property
    Private mintQM1 As Integer = 1
    Public Property IntQM1() As Integer
        ' variables global to outside
        Get
            Return mintQM1
        End Get
        Set(value As Integer)
            mintQM1 = value
        End Set
    End Property
    Private mintQM2 As Integer = 1
    Public Property IntQM2() As Integer
        ' variables global to outside
        Get
            Return mintQM2
        End Get
        Set(value As Integer)
            mintQM2 = value
        End Set
    End Property
    Private mintQM3 As Integer = 1
    Public Property IntQM3() As Integer
        ' variables global to outside
        Get
            Return mintQM3
        End Get
        Set(value As Integer)
            mintQM3 = value
        End Set
    End Property
    Private mintQM4 As Integer = 1
    Public Property IntQM4() As Integer
        ' variables global to outside
        Get
            Return mintQM4
        End Get
        Set(value As Integer)
            mintQM4 = value
        End Set
    End Property
    Private mstrUPC1 As String = ""
    Public Property StrUPC1() As String
        ' variables global to outside
        Get
            Return mstrUPC1
        End Get
        Set(value As String)
            mstrUPC1 = value
        End Set
    End Property
    Private mstrUPC2 As String = ""
    Public Property StrUPC2() As String
        ' variables global to outside
        Get
            Return mstrUPC2
        End Get
        Set(value As String)
            mstrUPC2 = value
        End Set
    End Property
    Private mstrUPC3 As String = ""
    Public Property StrUPC3() As String
        ' variables global to outside
        Get
            Return mstrUPC3
        End Get
        Set(value As String)
            mstrUPC3 = value
        End Set
    End Property
    Private mstrUPC4 As String = ""
    Public Property StrUPC4() As String
        ' variables global to outside
        Get
            Return mstrUPC4
        End Get
        Set(value As String)
            mstrUPC4 = value
        End Set
    End Property
    Private mstrRtlPak As String = ""
    Public Property StrRtlPak() As String
        ' variables global to outside
        Get
            Return mstrRtlPak
        End Get
        Set(value As String)
            mstrRtlPak = value
        End Set
    End Property
    Private mstrSubItem As String = "000000"
    Public Property StrSubItem() As String
        ' variables global to outside
        Get
            Return mstrSubItem
        End Get
        Set(value As String)
            mstrSubItem = value
        End Set
    End Property
    Private mstrGuReturn As String = "N"
    Public Property StrGuReturn() As String
        ' variables global to outside
        Get
            Return mstrGuReturn
        End Get
        Set(value As String)
            mstrGuReturn = value
        End Set
    End Property
    Private mstrStatus As String = "A"
    Public Property StrStatus() As String
        ' variables global to outside
        Get
            Return mstrStatus
        End Get
        Set(value As String)
            mstrStatus = value
        End Set
    End Property
    Private mintStdSell As Integer = 1
    Public Property IntStdSell() As Integer
        ' variables global to outside
        Get
            Return mintStdSell
        End Get
        Set(value As Integer)
            mintStdSell = value
        End Set
    End Property
    Private mintSSUQOH As Integer = 0
    Public Property IntSSUQOH() As Integer
        ' variables global to outside
        Get
            Return mintSSUQOH
        End Get
        Set(value As Integer)
            mintSSUQOH = value
        End Set
    End Property
    Private mstrCatNum As String = ""
    Public Property StrCatNum() As String
        ' variables global to outside
        Get
            Return mstrCatNum
        End Get
        Set(value As String)
            mstrCatNum = value
        End Set
    End Property
    Private mstrSCNum As String = ""
    Public Property StrSCNum() As String
        ' variables global to outside
        Get
            Return mstrSCNum
        End Get
        Set(value As String)
            mstrSCNum = value
        End Set
    End Property
    Private mstrPCNum As String = ""
    Public Property StrPCNum() As String
        ' variables global to outside
        Get
            Return mstrPCNum
        End Get
        Set(value As String)
            mstrPCNum = value
        End Set
    End Property
    Private mstrBrand As String = ""
    Public Property StrBrand() As String
        ' variables global to outside
        Get
            Return mstrBrand
        End Get
        Set(value As String)
            mstrBrand = value
        End Set
    End Property
    Private mstrPHNum As String = ""
    Public Property StrPHNum() As String
        ' variables global to outside
        Get
            Return mstrPHNum
        End Get
        Set(value As String)
            mstrPHNum = value
        End Set
    End Property
    Public Function DebugPrint() As String
        '
        '   Print the settings of the Items
        '   used mostly for debugging
        '
        Dim strDebug As String = ""
        Try
            strDebug = "Instances: " & objSettings.intItemInstance & vbCrLf
            strDebug &= "Num:      " & mstrItemNum & vbCrLf
            strDebug &= "Item: " & mstrItem & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try
        Return strDebug
    End Function
    '
    '------------------------------------------------------------------------------
    '   This class contains all of the Data Base functionality for a list of Addresses
    '   stored as rows in a Data Table Object
    '   The data relating to any specific order can be retrieved
    '   made available for modification(ui) and then persisted back to a wide range 
    '   of host databases(SQLite, SciptLogic and many others) using the data base file
    '   SQLite101.db3(sql 101)
    '------------------------------------------------------------------------------
    Public Sub ResetObjSelItem()
        ' For tracking of instance
        objSettings.intItemInstance += 1
        ' Add new data table
        If mdt Is Nothing Then mdt = New DataTable
        ' Add selitem object
        If mobjSelItem Is Nothing Then mobjSelItem = New ClsSQLItem
    End Sub
    '
    '   declare a private member of type clsSQLItem
    '   make available publicly via properties
    '
    '   This code is added as part of the copy and paste of 
    '   the base code.  Be sure to rename it as need be.  
    '
    Private mobjSelItem As ClsSQLItem
    Public Property ObjSelItem() As ClsSQLItem
        ' Get and set a single instance of clsSQLItem
        Get
            Return mobjSelItem
        End Get
        Set(value As ClsSQLItem)
            mobjSelItem = value
        End Set
    End Property
End Class
