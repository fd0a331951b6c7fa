Module modTextFile
    Public Function GetBarcodesViaText(ByVal pstrPath As String, ByVal pstrFile As String, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        plngErr = 1
        Return New ClsSELTAVOBarcodes
    End Function
    Public Function GetBarcodesViaCSV(ByVal pstrPath As String, ByVal pstrFile As String, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        plngErr = 1
        Return New ClsSELTAVOBarcodes
    End Function
End Module
