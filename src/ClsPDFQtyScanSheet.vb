Public Class ClsPDFQtyScanSheet
    Public Function CreateNewPDF(ByVal pstrPathFile As String, ByVal pstrPrefix As String) As Boolean
        Return False
    End Function
End Class
