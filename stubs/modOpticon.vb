Imports System.IO

' Stand-in for the Opticon scanner on a serial port and its CSP2 SDK (modOpticon and
' Opticon.csp2), which cannot be had here. The scanner's memory is the file named in the collection
' device settings, Scanned Barcodes File (StrPathFileLoadCS3070, "CS3070PathFile"): one scan per
' line, as code, symbology and date and time separated by commas (only the code is needed). No file
' means no scanner at the port; reading returns the scans, clearing empties the file.
Module modOpticon
    Private mstrError As String = ""

    ''' <summary>
    ''' Return codes: 0 read, 1 no scanner, 2 no scans, 3 connection lost (the file could not be read).
    ''' </summary>
    Public Function GetBarcodes(ByVal plngPort As Long, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        Dim strPathFile As String = ObjSettings.StrPathFileLoadCS3070
        Return GetBarcodesViaCSV(Path.GetDirectoryName(strPathFile), Path.GetFileName(strPathFile), plngErr)
    End Function

    ''' <summary>
    ''' The program's own test codes (modDEPGlobals.GetTestBarcodeSELTAVO), without a scanner.
    ''' </summary>
    Public Function GetTestBarcodes() As ClsSELTAVOBarcodes
        Dim objBarcodes As New ClsSELTAVOBarcodes
        For intID As Integer = 1 To 14
            If GetTestBarcodeSELTAVO(intID) <> "" Then
                objBarcodes.barCodes.Add(New ClsSELTAVOBarCode With {.barCode = GetTestBarcodeSELTAVO(intID), .readableSymbology = "None", .dateTime = Now.ToString("MM/dd/yyyy HH:mm:ss")})
            End If
        Next
        Return objBarcodes
    End Function

    ''' <summary>
    ''' Return codes: 0 cleared, 1 no scanner, 2 the scans could not be cleared.
    ''' </summary>
    Public Function ClearDevice(ByVal plngPort As Long) As Long
        Try
            If Not File.Exists(ObjSettings.StrPathFileLoadCS3070) Then Return 1
            File.WriteAllText(ObjSettings.StrPathFileLoadCS3070, "")
            Return 0
        Catch ex As Exception
            mstrError = ex.Message
            Return 2
        End Try
    End Function
End Module

Namespace Global.Opticon
    Public Class csp2
        ''' <summary>
        ''' Sets the scanner's clock: 0 when the scanner is there, -1 when it is not. The stand-in
        ''' keeps no clock.
        ''' </summary>
        Public Shared Function SetTime(ByVal pdte As DateTime) As Integer
            If File.Exists(Global.NorleNo.ObjSettings.StrPathFileLoadCS3070) Then Return 0
            Return -1
        End Function
    End Class
End Namespace
