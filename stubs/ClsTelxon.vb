Public Class ClsTelxon
    Public Property IntVersion As Integer
    Public Function OpenCom(ByVal plngPort As Long, ByRef pstrMessage As String) As Boolean
        Return False
    End Function
    Public Function CloseCom(ByRef pstrMessage As String) As Boolean
        Return True
    End Function
    Public Function IsClosed(ByRef pstrError As String) As Boolean
        Return True
    End Function
End Class
