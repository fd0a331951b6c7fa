''' <summary>
''' Base of the classes that load data for the program; keeps their log text.
''' </summary>
Public Class ClsJSON
    Private mstrLog As String = ""

    Public ReadOnly Property StrLog() As String
        Get
            Return mstrLog
        End Get
    End Property

    Protected Sub AddToLog(ByVal pstrText As String, ByVal pblnClear As Boolean)
        If pblnClear Then mstrLog = ""
        mstrLog &= pstrText & vbCrLf
    End Sub
End Class
