Imports System.IO

''' <summary>
''' Reads the scanned codes that a collection device or the user left in a file. A text file holds
''' one code per line; a CSV file holds one scan per line: code, then optionally its symbology and
''' the date and time of the scan. Blank lines are skipped. Return codes: 0 read, 1 no file, 2 no
''' codes in the file, 3 the file could not be read.
''' </summary>
Module modTextFile
    Private mstrError As String = ""

    Public Function GetBarcodesViaText(ByVal pstrPath As String, ByVal pstrFile As String, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        Return ReadBarcodes(pstrPath & gstrPathSep & pstrFile, False, plngErr)
    End Function

    Public Function GetBarcodesViaCSV(ByVal pstrPath As String, ByVal pstrFile As String, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        Return ReadBarcodes(pstrPath & gstrPathSep & pstrFile, True, plngErr)
    End Function

    Private Function ReadBarcodes(ByVal pstrPathFile As String, ByVal pblnCSV As Boolean, ByRef plngErr As Long) As ClsSELTAVOBarcodes
        Dim objBarcodes As New ClsSELTAVOBarcodes
        Try
            If Not File.Exists(pstrPathFile) Then
                plngErr = 1
                Return objBarcodes
            End If
            ' A scan without a time of its own gets the time the file was last written.
            Dim strFileTime As String = File.GetLastWriteTime(pstrPathFile).ToString("MM/dd/yyyy HH:mm:ss")
            For Each strLine As String In File.ReadAllLines(pstrPathFile)
                Dim astrFields() As String = If(pblnCSV, strLine.Split(","c), {strLine})
                For intField As Integer = 0 To astrFields.Length - 1
                    astrFields(intField) = astrFields(intField).Trim.Trim(""""c).Trim
                Next
                If astrFields(0).Length = 0 Then Continue For
                Dim objCode As New ClsSELTAVOBarCode
                objCode.barCode = astrFields(0)
                objCode.readableSymbology = GetSymbology(objCode.barCode)
                objCode.dateTime = strFileTime
                If astrFields.Length > 1 AndAlso astrFields(1).Length > 0 Then objCode.readableSymbology = astrFields(1)
                If astrFields.Length > 2 Then objCode.dateTime = String.Join(" ", astrFields, 2, astrFields.Length - 2)
                objBarcodes.barCodes.Add(objCode)
            Next
            If objBarcodes.barCodes.Count = 0 Then plngErr = 2 Else plngErr = 0
            Return objBarcodes
        Catch ex As Exception
            mstrError = ex.Message
            plngErr = 3
            Return New ClsSELTAVOBarcodes
        End Try
    End Function

    ''' <summary>
    ''' The symbology of a code whose file does not name it: the quantity codes ("Q" and digits) are
    ''' printed in Code 39 on the quantity scan sheet; any other code is left untyped ("None").
    ''' </summary>
    Private Function GetSymbology(ByVal pstrCode As String) As String
        If pstrCode.Length > 1 AndAlso pstrCode.StartsWith("Q") AndAlso IsNumeric(pstrCode.Substring(1)) Then Return "CODE 39"
        Return "None"
    End Function
End Module
