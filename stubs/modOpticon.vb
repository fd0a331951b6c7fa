Module modOpticon
    Public Function GetBarcodes(ByVal plngPort As Long, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        plngErr = 1
        Return New ClsSELTAVOBarcodes
    End Function
    Public Function GetTestBarcodes() As ClsSELTAVOBarcodes
        Return New ClsSELTAVOBarcodes
    End Function
    Public Function ClearDevice(ByVal plngPort As Long) As Long
        Return 1
    End Function
End Module
Namespace Global.Opticon
    Public Class csp2
        Public Shared Function SetTime(ByVal pdte As DateTime) As Integer
            Return 0
        End Function
    End Class
End Namespace
