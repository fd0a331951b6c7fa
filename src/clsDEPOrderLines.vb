''' <summary>
''' Keeps ClsDEPOrderLine objects in a Visual Basic Collection, which is indexed from 1, and records
''' each call as a line in StrLog. The constructor clears the log, adds one to
''' ObjSettings.intOrdLinesInstance and creates the collection. Add, Remove and Item catch their own
''' exceptions and put the message in StrError instead of throwing. On failure, Remove returns
''' False, Item returns a new empty line and Add still hands back its argument. Add reads ObjItem
''' for its log entry, which creates an empty ClsDEPItem on a line that has none, and Cleanup
''' empties the collection while leaving it ready for more lines.
''' </summary>
Public Class ClsDEPOrderLines
    Private mstrError As String = ""
    Public Property StrError() As String
        Get
            StrError = mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    Private mstrMessage As String = ""
    Public Property StrMessage() As String
        Get
            StrMessage = mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property

    Private mstrLog As String = ""
    Public Property StrLog() As String
        Get
            StrLog = mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property

    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private mcol As Collection

    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsDEPOrderLines : New.")
            ObjSettings.intOrdLinesInstance += 1
            If mcol Is Nothing Then
                AddToLog("...create new collection.")
                mcol = New Collection
            End If
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    Public Sub Cleanup()
        Try
            AddToLog("clsDEPOrderLines : Cleanup")
            If mcol Is Nothing = False Then
                AddToLog("...lines: " & mcol.Count)
                mcol.Clear()
                AddToLog("...collection cleared: " & mcol.Count)
            End If
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    Public Function Add(ByVal pobj As ClsDEPOrderLine) As ClsDEPOrderLine
        Try
            AddToLog("...Added: " & pobj.ObjItem.StrCatNo & " " & pobj.mstrItemNo)
            mcol.Add(pobj)
            Add = pobj
        Catch ex As Exception
            mstrError = "***Add-" & ex.Message
            AddToLog(mstrError)
            Add = pobj
        End Try
    End Function

    Public Function Count() As Long
        Count = mcol.Count
    End Function

    Public Function Remove(ByVal pintIndex As Integer) As Boolean
        Try
            AddToLog("...Remove: " & pintIndex)
            mcol.Remove(pintIndex)
            Remove = True
        Catch ex As Exception
            mstrError = "***Remove-" & ex.Message
            AddToLog(mstrError)
            Remove = False
        End Try
    End Function

    Public Function Item(ByVal pintIndex As Integer) As ClsDEPOrderLine
        Try
            AddToLog("...Line: " & pintIndex)
            Item = CType(mcol.Item(pintIndex), ClsDEPOrderLine)
        Catch ex As Exception
            mstrError = "***Line-" & ex.Message
            AddToLog(mstrError)
            Item = New ClsDEPOrderLine()
        End Try
    End Function

End Class
