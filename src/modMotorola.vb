Imports System.IO

''' <summary>
''' The Motorola CS3070 scanner: attached, it shows its scans as a text file, one code per line,
''' at the path in the collection device settings (StrPathFileLoadCS3070). An empty list means the
''' scanner is not attached or holds no scans.
''' </summary>
Module modMotorola
    Private mstrError As String = ""

    Public Function GetBarcodes() As ClsSELTAVOBarcodes
        Dim lngErr As Long = -1
        Try
            Dim strPathFile As String = ObjSettings.StrPathFileLoadCS3070
            Return GetBarcodesViaText(Path.GetDirectoryName(strPathFile), Path.GetFileName(strPathFile), lngErr)
        Catch ex As Exception
            mstrError = ex.Message
            Return New ClsSELTAVOBarcodes
        End Try
    End Function

    ''' <summary>
    ''' Empties the scanner's barcode file; False when the scanner (its file) is not there.
    ''' </summary>
    Public Function ClearScanner() As Boolean
        Try
            If Not File.Exists(ObjSettings.StrPathFileLoadCS3070) Then Return False
            File.WriteAllText(ObjSettings.StrPathFileLoadCS3070, "")
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Module
