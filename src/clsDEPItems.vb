' Holds item-loading state: an error string, a message string and a running text log, and it
' counts created instances in ObjSettings.intItemInstance. The item count comes from
' ObjSettings.ObjDatabase. Filtered rows are fetched lazily through ObjFilteredRows, which calls
' Filter when the cache is empty. Cleanup logs and drops that cache.
Imports System.Data.SQLite

Public Class ClsDEPItems
    Private mstrError As String = ""
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal value As String)
            mstrError = value
        End Set
    End Property
    Private mstrMessage As String = ""
    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal value As String)
            mstrMessage = value
        End Set
    End Property
    Private mstrLog As String = ""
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
    ''' <summary>
    ''' Each entry ends with CRLF, so the log reads as one message per line; a failure here goes to
    ''' mstrError instead of the log.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' The log is cleared first, so the construction entry starts a fresh log for this instance.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsDEPItems: New")
            ObjSettings.intItemInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    Public Sub Cleanup()
        Try
            AddToLog("clsDEPItems: Cleanup")
            If Not mdrFilteredRows Is Nothing Then
                AddToLog("...mdrFilteredRows: " & CStr(mdrFilteredRows.Count))
                mdrFilteredRows = Nothing
            End If

        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 and sets StrError when the database lookup throws, so check StrError when the
    ''' count is zero.
    ''' </summary>
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                Return ObjSettings.ObjDatabase.IntItemCount
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    Private mdrFilteredRows As DataRow()
    Public Function Filter(ByVal pstrSelect As String) As Boolean
        Try
            ' Builds a descending sort on the record number column and then reports success.
            Dim strSort As String = strIDTColumn(eidtColumnList.intRecordNum) & " DESC"
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Public ReadOnly Property ObjFilteredRows() As DataRow()
        Get
            If mdrFilteredRows Is Nothing Then
                Filter("")
            End If
            Return mdrFilteredRows
        End Get
    End Property


End Class
