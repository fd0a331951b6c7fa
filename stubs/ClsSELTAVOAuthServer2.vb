' Stand-in for the activation server, which cannot be had here: it grants nothing, loads no
' company and never throws.
Public Class ClsSELTAVOAuthServer2
    Public ReadOnly Property StrCompany As String = ""

    Public Function LoadAuthenticationSettings() As Boolean
        Return False
    End Function

    Public Function LoadActivationSettings() As Boolean
        Return False
    End Function
End Class
