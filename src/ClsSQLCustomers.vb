' Loads customer rows from a SQLite database into a DataTable and keeps one selected customer
' object. Each loader replaces the table, opens a connection from the settings' connection string,
' picks a query by the settings' mode index (0, 1 or 2) and fills the table from a reader.
' LoadCustomersWithPricing then passes a non-empty customer number to SelectCustomer, which loads
' it into ObjSelCustomer. Failures do not reach the caller: methods return False or 0 and leave
' the message in StrError, and the loaders also append a line to StrLog, which grows until
' ClearLog empties it.
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SQLite

Public Class ClsSQLCustomers
    ''' <summary>
    ''' Last exception message; each failure overwrites it and nothing in this class clears it, so
    ''' read it right after a False result.
    ''' </summary>
    Private mstrError As String = ""
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    Private mstrMessage As String = ""
    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Accumulated log text, one CRLF-terminated line per AddToLog call.
    ''' </summary>
    Private mstrLog As String = ""
    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property

    ''' <summary>
    ''' Empties only the log; StrError keeps its last message.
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
    ''' Appends one line to the log; a failure while appending is recorded in StrError rather than
    ''' in the log.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Counts instances in the shared settings object and makes sure Dt and ObjSelCustomer are
    ''' non-null right after construction, so IntCount and SelectCustomer work before any load.
    ''' </summary>
    Public Sub New()
        objSettings.intCustomersInstance += 1
        If mdt Is Nothing Then
            mdt = New System.Data.DataTable
        End If
        If mobjSelCustomer Is Nothing Then
            mobjSelCustomer = New ClsSQLCustomer
        End If

    End Sub

    Public Event DisplayUIMessage(ByVal pstrMessage As String)

    Private mdt As DataTable
    Public Property Dt() As DataTable
        Get
            Return mdt
        End Get
        Set(ByVal Value As DataTable)
            mdt = Value
        End Set
    End Property

    ''' <summary>
    ''' Row count of the current table; if Dt has been set to Nothing the access throws and the
    ''' property returns 0 with the message in StrError.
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
    ''' Swaps in a brand-new empty table rather than clearing the old one, so a caller still holding
    ''' the previous Dt reference keeps its old rows while the next load fills a table with no
    ''' leftover columns or rows.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If mdt IsNot Nothing Then
                mdt = Nothing
            End If
            mdt = New System.Data.DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds each comma-separated piece as a column name exactly as written, so "A, B" yields a
    ''' column named " B" with a leading space; a duplicate name makes Add throw, which is logged
    ''' and returns False with the earlier columns already added.
    ''' </summary>
    Private Function LoadColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim arr() As String = pstrColumns.Split(",")
            For ic = 0 To arr.Length - 1
                mdt.Columns.Add(arr(ic))
            Next
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private mobjSelCustomer As ClsSQLCustomer

    Public Property ObjSelCustomer() As ClsSQLCustomer
        Get
            Return mobjSelCustomer
        End Get
        Set(ByVal Value As ClsSQLCustomer)
            mobjSelCustomer = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads the list for the current mode and, when a customer number is given, also selects that
    ''' customer, so the result reflects both steps. In mode 0, pblnShowAll drops all filtering;
    ''' otherwise rows match the settings' salesman number, the given customer number, or any
    ''' customer with price rows.
    ''' </summary>
    Public Function LoadCustomersWithPricing(ByVal pblnShowAll As Boolean, ByVal pstrCustNum As String) As Boolean
        Dim mstrSQLQuery As String = ""
        Try
            ResetDT()
            Dim mobjSQLiteConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
            Using (mobjSQLiteConn)
                mobjSQLiteConn.Open()
                Dim mobjSQLiteCmd As SQLiteCommand = mobjSQLiteConn.CreateCommand
                ' Column list shared by every query; the computed NameNum column is appended after
                ' it.
                Dim mstrNonBlobCols As String = "Num,Customer,Address,City,State,Branch,Slsrep"
                Select Case objSettings.IntModeIndex
                    Case 0
                        If pblnShowAll Then
                            ' NameNum joins name and number with a colon and adds '($)' when the
                            ' price table has rows for that number, e.g. customer Acme, Num 100200
                            ' with two price rows gives 'Acme:100200($)', and with none gives
                            ' 'Acme:100200'.
                            mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS ORDER BY CUSTOMER "
                        Else
                            If pstrCustNum.Trim.Length > 0 Then
                                ' The customer number is bound alongside the salesman number, so
                                ' that customer is listed even when its Slsrep differs.
                                mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE SLSREP = @SlsmnNo or Num = @CustNum or (select count(*) from price where custnum = num)>0 ORDER BY CUSTOMER "
                                mobjSQLiteCmd.Parameters.AddWithValue("@SlsmnNo", objSettings.StrSlsmnNo.Trim())
                                mobjSQLiteCmd.Parameters.AddWithValue("@CustNum", pstrCustNum.Trim())
                            Else
                                mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE SLSREP = @SlsmnNo or (select count(*) from price where custnum = num)>0 ORDER BY CUSTOMER "
                                mobjSQLiteCmd.Parameters.AddWithValue("@SlsmnNo", objSettings.StrSlsmnNo.Trim())
                            End If
                        End If
                    ' Mode 1 restricts the list to the single customer number stored in settings
                    ' and ignores pblnShowAll.
                    Case 1
                        mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE Num = @CustNo ORDER BY CUSTOMER "
                        mobjSQLiteCmd.Parameters.AddWithValue("@CustNo", objSettings.StrCustNo.Trim())
                    Case 2
                        Dim mstrCorpNums As String = objSettings.StrCorpCustNos.Trim()
                        ' A trailing comma is dropped so a stored list such as '101,102,' becomes
                        ' '101,102' inside IN (...); the text goes into the SQL as is, not as a
                        ' parameter.
                        If mstrCorpNums.EndsWith(",") Then mstrCorpNums = mstrCorpNums.Substring(0, mstrCorpNums.Length - 1)
                        mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE Num IN (" & mstrCorpNums & ") or (select count(*) from price where custnum = num)>0 ORDER BY CUSTOMER "
                End Select
                mobjSQLiteCmd.CommandText = mstrSQLQuery
                Dim mobjReader As System.Data.SQLite.SQLiteDataReader = mobjSQLiteCmd.ExecuteReader()
                ' Load reads every row while the connection is still open inside the Using block;
                ' the table's columns come from the query's result columns.
                mdt.Load(mobjReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                Call mobjSQLiteCmd.Dispose()
                mobjSQLiteCmd = Nothing
            End Using
            ' A Nothing argument makes Trim throw, which the Catch turns into False; otherwise the
            ' result is whatever SelectCustomer returns.
            If (pstrCustNum.Trim.Length > 0) Then
                Return Me.SelectCustomer(pstrCustNum)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustomers " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when at least one row comes back; modes 1 and 2 ignore the argument and
    ''' run the same queries as LoadCustomersWithPricing.
    ''' </summary>
    Public Function LoadCustomersByNumber(ByVal pstrCustNum As String) As Boolean
        Dim mstrSQLQuery As String = ""
        Try
            ResetDT()
            Dim mobjSQLiteConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
            Using (mobjSQLiteConn)
                mobjSQLiteConn.Open()
                Dim mobjSQLiteCmd As SQLiteCommand = mobjSQLiteConn.CreateCommand
                Dim mstrNonBlobCols As String = "Num,Customer,Address,City,State,Branch,Slsrep"
                Select Case objSettings.IntModeIndex
                    Case 0
                        ' A six-character number is matched exactly; any other length is used as a
                        ' prefix, so '1002' matches every Num beginning with 1002 for the same
                        ' salesman number.
                        If pstrCustNum.Trim.Length = 6 Then
                            mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE SLSREP = @SlsmnNo and Num = @CustNum ORDER BY CUSTOMER "
                            mobjSQLiteCmd.Parameters.AddWithValue("@SlsmnNo", objSettings.StrSlsmnNo.Trim())
                            mobjSQLiteCmd.Parameters.AddWithValue("@CustNum", pstrCustNum.Trim())
                        Else
                            mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE SLSREP = @SlsmnNo and Num like @CustNum || '%' ORDER BY CUSTOMER "
                            mobjSQLiteCmd.Parameters.AddWithValue("@SlsmnNo", objSettings.StrSlsmnNo.Trim())
                            mobjSQLiteCmd.Parameters.AddWithValue("@CustNum", pstrCustNum.Trim())
                        End If
                    Case 1
                        mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE Num = @CustNo ORDER BY CUSTOMER "
                        mobjSQLiteCmd.Parameters.AddWithValue("@CustNo", objSettings.StrCustNo.Trim())
                    Case 2
                        Dim mstrCorpNums As String = objSettings.StrCorpCustNos.Trim()
                        If mstrCorpNums.EndsWith(",") Then mstrCorpNums = mstrCorpNums.Substring(0, mstrCorpNums.Length - 1)
                        mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE Num IN (" & mstrCorpNums & ") or (select count(*) from price where custnum = num)>0 ORDER BY CUSTOMER "
                End Select
                mobjSQLiteCmd.CommandText = mstrSQLQuery
                Dim mobjReader As System.Data.SQLite.SQLiteDataReader = mobjSQLiteCmd.ExecuteReader()
                mdt.Load(mobjReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                If mdt.Rows.Count > 0 Then
                    ' The result is assigned through the function name so the command is still
                    ' disposed before the function returns.
                    LoadCustomersByNumber = True
                Else
                    LoadCustomersByNumber = False
                End If
                Call mobjSQLiteCmd.Dispose()
                mobjSQLiteCmd = Nothing
            End Using
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustomers " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' In mode 0 a non-blank argument matches names beginning with it; a blank one instead returns
    ''' the salesman's customers plus any with price rows. Returns True only when rows were found.
    ''' </summary>
    Public Function LoadCustomersByName(ByVal pstrCustBegins As String) As Boolean
        Dim mstrSQLQuery As String = ""
        Try
            ResetDT()
            Dim mobjSQLiteConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
            Using (mobjSQLiteConn)
                mobjSQLiteConn.Open()
                Dim mobjSQLiteCmd As SQLiteCommand = mobjSQLiteConn.CreateCommand
                Dim mstrNonBlobCols As String = "Num,Customer,Address,City,State,Branch,Slsrep"
                Select Case objSettings.IntModeIndex
                    Case 0
                        If pstrCustBegins.Trim.Length > 0 Then
                            ' SQLite LIKE ignores case for ASCII letters by default, so 'ac' also
                            ' matches 'Acme'.
                            mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE SLSREP = @SlsmnNo and Customer Like @CustBegins || '%' ORDER BY CUSTOMER "
                            mobjSQLiteCmd.Parameters.AddWithValue("@SlsmnNo", objSettings.StrSlsmnNo.Trim())
                            mobjSQLiteCmd.Parameters.AddWithValue("@CustBegins", pstrCustBegins.Trim())
                        Else
                            mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE SLSREP = @SlsmnNo or (select count(*) from price where custnum = num)>0 ORDER BY CUSTOMER "
                            mobjSQLiteCmd.Parameters.AddWithValue("@SlsmnNo", objSettings.StrSlsmnNo.Trim())
                        End If
                    Case 1
                        mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE Num = @CustNo ORDER BY CUSTOMER "
                        mobjSQLiteCmd.Parameters.AddWithValue("@CustNo", objSettings.StrCustNo.Trim())
                    Case 2
                        Dim mstrCorpNums As String = objSettings.StrCorpCustNos.Trim()
                        If mstrCorpNums.EndsWith(",") Then mstrCorpNums = mstrCorpNums.Substring(0, mstrCorpNums.Length - 1)
                        mstrSQLQuery = "SELECT " & mstrNonBlobCols & ", ( customer || ':' || Num || '' || case (select count(*) from price where custnum = num) when 0 then '' else '($)' end || '' ) as NameNum FROM CUSTS WHERE Num IN (" & mstrCorpNums & ") or (select count(*) from price where custnum = num)>0 ORDER BY CUSTOMER "
                End Select
                mobjSQLiteCmd.CommandText = mstrSQLQuery
                Dim mobjReader As System.Data.SQLite.SQLiteDataReader = mobjSQLiteCmd.ExecuteReader()
                mdt.Load(mobjReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                If mdt.Rows.Count > 0 Then
                    LoadCustomersByName = True
                Else
                    LoadCustomersByName = False
                End If
                Call mobjSQLiteCmd.Dispose()
                mobjSQLiteCmd = Nothing
            End Using
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustomers " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads one customer into ObjSelCustomer, recreating it if it was set to Nothing; a False from
    ''' LoadCustomer is turned into an exception so both failure paths end in the same Catch, which
    ''' sets StrError but, unlike the loaders, writes nothing to StrLog.
    ''' </summary>
    Public Function SelectCustomer(ByVal pstrCustNum As String) As Boolean
        Try
            If mobjSelCustomer Is Nothing Then
                mobjSelCustomer = New ClsSQLCustomer
            End If

            If mobjSelCustomer.LoadCustomer(pstrCustNum) = False Then
                Throw New Exception("failed to load")
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
