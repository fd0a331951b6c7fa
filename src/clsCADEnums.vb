''' <summary>
''' Holds barcode records in a plain Collection and wraps a Windows event log together with an
''' in-memory text trace. The events class records its own steps in StrLog and keeps the last error
''' text in StrError. Its WriteToLog overloads write through ObjEventLog, which fills in the source
''' name before handing the log out. Failures are reported by returning False and storing the
''' exception message, not by throwing.
''' </summary>
Public Class ClsSELTAVOBarcodes
    Public barCodes As Collection = New Collection
End Class


Public Class ClsSELTAVOBarCode
    Public barCodeSymbology As Long
    Public readableSymbology As String
    Public barCode As String
    Public dateTime As String
End Class


#Region " clsSELTAVOEvents "

Public Class ClsSELTAVOEvents


#Region " Initialize and Terminate "

    Public Sub New()

        ' Any exception from these steps is appended to the trace, so construction does not raise
        ' it to the caller.
        Try

            'Initialize
            ClearLog()

            AddToLog("clsSELTAVOEvents : New.")

            'Increment the eventlog instance number
            ObjSettings.intEventLogInstance += 1

            'Create new EventLog
            If mobjEventLog Is Nothing Then
                AddToLog("...create new mobjEventLog.")
                mobjEventLog = New EventLog
            End If

        Catch objException As Exception

            AddToLog("***" & objException.Message)

        End Try

    End Sub

#End Region

    '''<summary>Events Name</summary>
    Public ReadOnly Property StrEventLog() As String
        Get
            StrEventLog = mstrEventLog
        End Get
    End Property


    'Properties
    Dim mstrError As String = ("")
    Dim mstrMessage As String = ("")
    Dim mstrMessageDetail As String = ("")
    Dim mstrLog As String = ("")

    '''<summary>Events Name</summary>
    Private ReadOnly mstrEventLog As String = "NorleNo"

    '''<summary>Events Object</summary>
    Dim mobjEventLog As New System.Diagnostics.EventLog

    '''<summary>Level of error detail to be logged</summary>
    Dim mblnWriteToLog As Boolean = True

#Region " Properties "

    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property
    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property
    Public Property StrLog() As String
        Get
            StrLog = mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property
    Public Property StrMessageDetail() As String
        Get
            Return mstrMessageDetail
        End Get
        Set(ByVal Value As String)
            mstrMessageDetail = Value
        End Set
    End Property

#End Region

#Region " Functions "

    Public Sub ClearLog()

        Try
            ' Only the text trace is reset, and StrError keeps its last value.
            mstrLog = ""
        Catch objException As Exception
            mstrError = objException.Message
        End Try

    End Sub


    ''' <summary>
    ''' The parameter has no type, so it is an Object joined as text, and each entry ends in CRLF:
    ''' two calls with "a" and "b" leave "a" CRLF "b" CRLF.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)

        Try
            mstrLog += pstrMessage & vbCrLf
        Catch objException As Exception
            mstrError = objException.Message
        End Try

    End Sub

#End Region

#Region " Event Log Methods & Properties "

    Public ReadOnly Property ObjEventLog() As EventLog
        Get

            'Create it if it doesn't exist (shouldn't happen)
            If mobjEventLog Is Nothing Then
                mobjEventLog = New EventLog
            End If

            'Ensure the source is set
            If (mobjEventLog.Source.Length = 0) Then
                mobjEventLog.Source = mstrEventLog
            End If

            Return mobjEventLog
        End Get
    End Property


    Public Property BlnWriteToLog() As Boolean
        Get
            Return mblnWriteToLog
        End Get
        Set(ByVal Value As Boolean)
            mblnWriteToLog = Value
        End Set
    End Property

    Public Function WriteToLog(ByVal pintEventID As Integer, ByVal pstrMessage As String, ByVal pintType As EventLogEntryType) As Boolean

        WriteToLog = False

        Try

            'Write the message to the eventlog
            If mblnWriteToLog Then
                ' Arguments go in the order message, entry type, event ID, which differs from this
                ' method's parameter order.
                ObjEventLog.WriteEntry(pstrMessage, pintType, pintEventID)
            End If

            ' With BlnWriteToLog off, nothing is written but the result is still True, because
            ' only a thrown exception yields False.
            WriteToLog = True

        Catch objException As Exception
            mstrError = objException.Message
            WriteToLog = False
        End Try

    End Function

    Public Function WriteToLog(ByVal pintEventID As Integer, ByVal pstrMessage As String) As Boolean

        WriteToLog = False

        Try

            'Write the message to the eventlog
            If mblnWriteToLog Then
                ' The event ID picks the entry type: 400 writes a Warning, 500 writes an Error,
                ' and any other ID, for example 100, writes Information.
                If (pintEventID = 400) Then
                    ObjEventLog.WriteEntry(pstrMessage, EventLogEntryType.Warning, pintEventID)
                ElseIf (pintEventID = 500) Then
                    ObjEventLog.WriteEntry(pstrMessage, EventLogEntryType.Error, pintEventID)
                Else
                    ObjEventLog.WriteEntry(pstrMessage, EventLogEntryType.Information, pintEventID)
                End If
            End If

            WriteToLog = True

        Catch objException As Exception
            ' The caller sees only False, so it has to read StrError for the reason.
            mstrError = objException.Message
            WriteToLog = False
        End Try

    End Function

#End Region

End Class

#End Region
