Public Class ClsSELTAVOLabelVersion
    Public Property IntVersionID As Integer
    Public Property IntSheetID As Integer
    Public Property StrType As String = ""
    Public Property StrName As String = ""
End Class
