Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.BarCodes

''' <summary>
''' The quantity scan sheet: a letter page of Code 39 bar codes for the quantities 1 to 60, each the
''' prefix and the number ("Q5" with the prefix "Q"), with its text under it. Scanned after an item,
''' a quantity code sets that item's quantity.
''' </summary>
Public Class ClsPDFQtyScanSheet
    Private mstrError As String = ""
    Private Const mintColumns As Integer = 4
    Private Const mintRows As Integer = 15

    Public Function CreateNewPDF(ByVal pstrPathFile As String, ByVal pstrPrefix As String) As Boolean
        Try
            Dim objPDF As New ClsPDFSharp
            Dim sngColWidth As Single = (objPDF.SngPageWidthAdj - objPDF.SngPageLeftMargin) / mintColumns
            Dim sngRowHeight As Single = (objPDF.SngPageBotMargin - 72) / mintRows
            objPDF.PrintDocmentInfo()
            objPDF.ObjFont = New XFont("Arial", 14, XFontStyle.Bold)
            objPDF.PrintText("Quantity Scan Sheet", objPDF.SngPageLeftMargin, 36, objPDF.SngPageWidthAdj - objPDF.SngPageLeftMargin, 24, "C")
            objPDF.ObjFont = New XFont("Arial", 9, XFontStyle.Regular, New XPdfFontOptions(PdfSharp.Pdf.PdfFontEncoding.WinAnsi))
            For intQty As Integer = 1 To mintColumns * mintRows
                Dim strCode As String = pstrPrefix & intQty
                Dim sngX As Single = objPDF.SngPageLeftMargin + ((intQty - 1) Mod mintColumns) * sngColWidth
                Dim sngY As Single = 72 + ((intQty - 1) \ mintColumns) * sngRowHeight
                Dim objCode As New Code3of9Standard(strCode, New XSize(sngColWidth - 18, sngRowHeight - 16))
                objCode.Anchor = AnchorType.TopLeft
                objPDF.PrintBarCode(objCode, sngX, sngY)
                objPDF.PrintText(strCode, sngX, sngY + sngRowHeight - 15, sngColWidth - 18, 12, "C")
            Next
            objPDF.ObjDoc.Save(pstrPathFile)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class
