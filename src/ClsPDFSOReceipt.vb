Public Class ClsPDFSOReceipt
    Public Function CreateLetterPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return False
    End Function
    Public Function Create4InchPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return False
    End Function
    Public Function Create3InchPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return False
    End Function
    Public Function Create2InchPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return False
    End Function
End Class
