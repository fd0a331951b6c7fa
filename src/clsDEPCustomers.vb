' Holds one customer record and a light wrapper for the customer list. ClsDEPCustomer copies
' columns from either a SQLite reader or a DataRow into public string fields, each paired with a
' width field, and reports a conversion failure through StrError instead of throwing.
' ClsDEPCustomers keeps an error, a message and a running text log, counts its own creations in
' the shared settings object, and reads the customer total from the shared database object.
Imports System.Data.SQLite

Public Class ClsDEPCustomer
    ''' <summary>
    ''' Each value field is paired with the width field below it; the widths are defaults held
    ''' alongside the data and are not applied by the code in this class.
    ''' </summary>
    Public mstrTopic As String = StrNull
    Public mintTopicLength As Integer = 2
    Public mstrCustNumber As String = StrNull
    Public mintCustNumberLength As Integer = 6
    Public mstrCustomer As String = StrNull
    Public mintCustomerLength As Integer = 35
    Public mstrAddress1 As String = StrNull
    Public mintAddress1Length As Integer = 30
    Public mstrCity As String = StrNull
    Public mintCityLength As Integer = 30
    Public mstrState As String = StrNull
    Public mintStateLength As Integer = 2
    Public mstrBranchCode As String = StrNull
    Public mintBranchCodeLength As Integer = 6
    Public mstrSlsmnNo As String = StrNull
    Public mintSlsmnNoLength As Integer = 6
    Public mblnNewCust As Boolean = False
    Private mstrError As String = ""
    Public ReadOnly Property StrError As String
        Get
            Return mstrError
        End Get
    End Property
    ''' <summary>
    ''' Reads ordinals 0 to 6 with no topic column, so the topic keeps its prior value; a column
    ''' that can't convert to String, such as DBNull, stops the copy midway and returns False with
    ''' the message in StrError.
    ''' </summary>
    Public Function Fill(pdr As SQLiteDataReader) As Boolean
        Try
            mstrCustNumber = pdr.Item(0)
            mstrCustomer = pdr.Item(1)
            mstrAddress1 = pdr.Item(2)
            mstrCity = pdr.Item(3)
            mstrState = pdr.Item(4)
            mstrBranchCode = pdr.Item(5)
            mstrSlsmnNo = pdr.Item(6)
            mblnNewCust = False

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as the reader overload, except that the row carries the topic at ordinal 0, so every
    ''' other field sits one ordinal later.
    ''' </summary>
    Public Function Fill(pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr.Item(0)
            mstrCustNumber = pdr.Item(1)
            mstrCustomer = pdr.Item(2)
            mstrAddress1 = pdr.Item(3)
            mstrCity = pdr.Item(4)
            mstrState = pdr.Item(5)
            mstrBranchCode = pdr.Item(6)
            mstrSlsmnNo = pdr.Item(7)
            mblnNewCust = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Takes only number and name from ordinals 1 and 2 and flags the record as new; every other
    ''' field keeps what it held before.
    ''' </summary>
    Public Function FillNew(pdr As DataRow) As Boolean
        Try
            mstrCustNumber = pdr.Item(1)
            mstrCustomer = pdr.Item(2)
            mblnNewCust = True
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class
Public Class ClsDEPCustomers
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property
    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(value As String)
            mstrMessage = value
        End Set
    End Property
    Private mstrLog As String = ""
    Public Property StrLog As String
        Get
            Return mstrLog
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
    ''' Appends the message plus a line break, so StrLog keeps growing until ClearLog or the StrLog
    ''' setter replaces it.
    ''' </summary>
    Private Sub AddToLog(pstrMessage)
        Try
            mstrLog += pstrMessage & vbNewLine
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    Private mdrFilteredRows() As DataRow
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsDEPCustomers : New.")
            ' Counts every construction in the shared settings object.
            ObjSettings.intCustInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    Public Sub Cleanup()
        Try
            AddToLog("clsDEPCustomers : Cleanup")
            ' Logs how many filtered rows were held before releasing them; without the Nothing
            ' check, Count would raise on an unset array.
            If Not mdrFilteredRows Is Nothing Then
                AddToLog("...mdrFilteredRows: " & mdrFilteredRows.Count)
                mdrFilteredRows = Nothing
            End If
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    Public ReadOnly Property IntCount As Integer
        Get
            Try
                ' Comes from the shared database object rather than from any rows held here; a
                ' failure yields 0 with the message kept in StrError.
                Return ObjSettings.ObjDatabase.IntCustCount
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
End Class
