Module modMotorola
    Public Function GetBarcodes() As ClsSELTAVOBarcodes
        Return New ClsSELTAVOBarcodes
    End Function
    Public Function ClearScanner() As Boolean
        Return False
    End Function
End Module
