Public Class ClsWinZip
    Public Function UnzipFile(ByVal z As String, ByVal d As String) As Boolean
        Return False
    End Function
End Class
