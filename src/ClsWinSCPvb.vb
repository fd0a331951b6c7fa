Public Class ClsWinSCPvb
    Public Property StrHost As String = ""
    Public Property StrAcct1 As String = ""
    Public Property StrAcct2 As String = ""
    Public Property BlnPassive As Boolean
    Public Property BlnSessionLogging As Boolean
    Public Property IntPort As Integer = 21
    Public Property StrLog As String = ""
    Public Function TestFTPCnn() As Boolean
        Return False
    End Function
    Public Function GetFile(ByVal r As String, ByVal l As String) As Boolean
        Return False
    End Function
    Public Function MGetFiles(ByVal r As String, ByVal m As String, ByVal l As String) As Integer
        Return 0
    End Function
    Public Function PutFile(ByVal l As String, ByVal r As String) As Boolean
        Return False
    End Function
    Public Function DeleteRemoteFile(ByVal r As String, ByVal f As String) As Boolean
        Return False
    End Function
End Class
