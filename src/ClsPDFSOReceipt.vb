Imports PdfSharp.Drawing

''' <summary>
''' Writes the selected order's receipt as a PDF from the lines grid of the order screen: on letter
''' pages, or on one page of a receipt roll 4, 3 or 2 inches wide whose length fits the lines.
''' </summary>
Public Class ClsPDFSOReceipt

    ''' <summary>
    ''' Only the Catch in CreatePDF sets this, and nothing clears it, so StrError still holds the
    ''' last failure's message after a later call succeeds.
    ''' </summary>
    Private mstrError As String = ""

    Public ReadOnly Property StrError() As String
        Get
            Return mstrError
        End Get
    End Property

    ''' <summary>
    ''' A page width of 0 tells CreatePDF to print on letter pages, here with 10-point text.
    ''' </summary>
    Public Function CreateLetterPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return CreatePDF(pstrPathFile, pdg, 0, 10)
    End Function

    ''' <summary>
    ''' Roll widths are inches times 72 points: 4 inches is 288 points with 8-point text, and the 3-
    ''' and 2-inch rolls use 216 and 144 points with 7- and 6-point text.
    ''' </summary>
    Public Function Create4InchPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return CreatePDF(pstrPathFile, pdg, 4 * 72, 8)
    End Function

    Public Function Create3InchPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return CreatePDF(pstrPathFile, pdg, 3 * 72, 7)
    End Function

    Public Function Create2InchPDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView) As Boolean
        Return CreatePDF(pstrPathFile, pdg, 2 * 72, 6)
    End Function

    ''' <summary>
    ''' A page width of 0 prints on letter pages (a new page when one is full); any other width
    ''' prints one roll page in points. Sizes are in points; the font size sets the line height.
    ''' </summary>
    Private Function CreatePDF(ByVal pstrPathFile As String, ByVal pdg As DataGridView, ByVal psngPageWidth As Single, ByVal pintFontSize As Integer) As Boolean
        Try
            Dim blnLetter As Boolean = (psngPageWidth = 0)
            ' Every vertical step is a multiple of this line height, 1.4 times the font size: 10
            ' points gives 14, and 8 points gives 11.2.
            Dim sngLine As Single = pintFontSize * 1.4!
            Dim sngMargin As Single = If(blnLetter, 36, 9)
            ' The grid's blank new-row placeholder is left out here and in the loop below, so the
            ' roll page height and the printed Lines count only real rows.
            Dim intRows As Integer = pdg.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
            Dim objPDF As ClsPDFSharp

            ' The header and the totals take under 10 lines; each line of the grid takes 2 on a roll.
            If blnLetter Then
                objPDF = New ClsPDFSharp()
            Else
                ' For example, a 4-inch roll with 5 rows is 9*2 + 11.2*(10 + 5*2) = 18 + 224 = 242
                ' points tall. The height is fixed before printing, so the loop never starts a new
                ' page for a roll.
                objPDF = New ClsPDFSharp(psngPageWidth, sngMargin * 2 + sngLine * (10 + intRows * 2))
            End If
            objPDF.PrintDocmentInfo()
            Dim objRegular As New XFont("Arial", pintFontSize)
            Dim objBold As New XFont("Arial", pintFontSize, XFontStyle.Bold)
            ' Letter pages are 612 points wide, which leaves 540 between the 36-point margins; a
            ' 4-inch roll leaves 288 - 18 = 270.
            Dim sngWidth As Single = If(blnLetter, 612, psngPageWidth) - sngMargin * 2
            Dim sngY As Single = sngMargin

            'Header
            objPDF.ObjFont = objBold
            objPDF.PrintText(gstrAppName & " - Order Receipt", sngMargin, sngY, sngWidth, sngLine, "L")
            sngY += sngLine * 1.5!
            objPDF.ObjFont = objRegular
            ' If ObjSelOrder or its customer is Nothing, this access throws and the Catch returns
            ' False before any file is saved.
            objPDF.PrintText("Customer: " & ObjSettings.ObjSelOrder.ObjCustomer.StrCustomer.Trim & " (" & ObjSettings.ObjSelOrder.StrCustNum & ")", sngMargin, sngY, sngWidth, sngLine, "L")
            sngY += sngLine
            objPDF.PrintText("Order: " & ObjSettings.ObjSelOrder.IntOrderID.ToString & "   Date: " & Today.ToShortDateString, sngMargin, sngY, sngWidth, sngLine, "L")
            sngY += sngLine
            objPDF.PrintText("PO: " & ObjSettings.ObjSelOrder.StrPONum & "   " & ObjSettings.ObjSelOrder.StrMessage, sngMargin, sngY, sngWidth, sngLine, "L")
            sngY += sngLine * 1.5!

            'Column headers
            objPDF.ObjFont = objBold
            ' The letter offsets in PrintLineHeader (0, 50, 90, 150, 380, 460) must stay equal to
            ' the ones the loop uses for each row, or headings and values no longer line up.
            PrintLineHeader(objPDF, blnLetter, sngMargin, sngY, sngWidth, sngLine)
            sngY += sngLine
            objPDF.PrintLine(sngMargin, sngY, sngMargin + sngWidth, sngY)
            sngY += sngLine * 0.25!
            objPDF.ObjFont = objRegular

            'Lines, in the order the grid shows them
            Dim intPieces As Integer = 0
            Dim sngTotal As Single = 0
            For Each objRow As DataGridViewRow In pdg.Rows
                If objRow.IsNewRow Then Continue For
                ' Only letter pages break, and they break when the next line would end within one
                ' line height of the bottom margin. Continuation pages repeat the column headings
                ' but draw no rule under them.
                If blnLetter AndAlso sngY + sngLine > objPDF.SngPageBotMargin - sngLine Then
                    objPDF.NewPage()
                    sngY = sngMargin
                    objPDF.ObjFont = objBold
                    PrintLineHeader(objPDF, blnLetter, sngMargin, sngY, sngWidth, sngLine)
                    sngY += sngLine * 1.25!
                    objPDF.ObjFont = objRegular
                End If
                Dim strQty As String = CellText(pdg, objRow, "Qty")
                Dim strExt As String = FormatAmount(pdg, objRow, "Extended")
                ' Val returns 0 for a blank or non-numeric quantity, so such a row adds no pieces.
                intPieces += Val(strQty)
                ' The total adds the raw Extended value, not the formatted text. strExt is empty
                ' when the column is missing or the value is not numeric, so CSng only runs on
                ' values that passed IsNumeric.
                If strExt.Length > 0 Then sngTotal += CSng(objRow.Cells("Extended").Value)
                If blnLetter Then
                    objPDF.PrintText(strQty, sngMargin, sngY, 40, sngLine, "R")
                    objPDF.PrintText(CellText(pdg, objRow, "UM"), sngMargin + 50, sngY, 40, sngLine, "L")
                    objPDF.PrintText(CellText(pdg, objRow, "Item"), sngMargin + 90, sngY, 60, sngLine, "L")
                    objPDF.PrintText(CellText(pdg, objRow, "ItemDesc"), sngMargin + 150, sngY, 230, sngLine, "L")
                    objPDF.PrintText(FormatAmount(pdg, objRow, "Price"), sngMargin + 380, sngY, 70, sngLine, "R")
                    ' On letter pages this column is 540 - 460 = 80 points wide.
                    objPDF.PrintText(strExt, sngMargin + 460, sngY, sngWidth - 460, sngLine, "R")
                    sngY += sngLine
                Else
                    ' Each roll row takes two lines. The first holds quantity, unit and item, with
                    ' the extended amount right-aligned on the same line. The second holds the
                    ' description, indented by the font size in points.
                    objPDF.PrintText(strQty & " " & CellText(pdg, objRow, "UM") & " " & CellText(pdg, objRow, "Item"), sngMargin, sngY, sngWidth, sngLine, "L")
                    objPDF.PrintText(strExt, sngMargin, sngY, sngWidth, sngLine, "R")
                    sngY += sngLine
                    objPDF.PrintText(CellText(pdg, objRow, "ItemDesc"), sngMargin + pintFontSize, sngY, sngWidth - pintFontSize, sngLine, "L")
                    sngY += sngLine
                End If
            Next objRow

            'Totals
            objPDF.PrintLine(sngMargin, sngY, sngMargin + sngWidth, sngY)
            sngY += sngLine * 0.25!
            objPDF.ObjFont = objBold
            objPDF.PrintText("Lines: " & intRows.ToString & "   Pieces: " & intPieces.ToString, sngMargin, sngY, sngWidth, sngLine, "L")
            sngY += sngLine
            ' Without an Extended column, or with no numeric Extended values, this prints 0.00.
            objPDF.PrintText("Total: " & FormatNumber(sngTotal, 2), sngMargin, sngY, sngWidth, sngLine, "R")

            objPDF.ObjDoc.Save(pstrPathFile)
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The letter layout has six fixed columns. Roll pages have only two headings, both drawn
    ''' across the full width, one left-aligned and one right-aligned.
    ''' </summary>
    Private Sub PrintLineHeader(ByVal pobjPDF As ClsPDFSharp, ByVal pblnLetter As Boolean, ByVal psngX As Single, ByVal psngY As Single, ByVal psngWidth As Single, ByVal psngLine As Single)
        If pblnLetter Then
            pobjPDF.PrintText("Qty", psngX, psngY, 40, psngLine, "R")
            pobjPDF.PrintText("UM", psngX + 50, psngY, 40, psngLine, "L")
            pobjPDF.PrintText("Item", psngX + 90, psngY, 60, psngLine, "L")
            pobjPDF.PrintText("Description", psngX + 150, psngY, 230, psngLine, "L")
            pobjPDF.PrintText("Price", psngX + 380, psngY, 70, psngLine, "R")
            pobjPDF.PrintText("Extended", psngX + 460, psngY, psngWidth - 460, psngLine, "R")
        Else
            pobjPDF.PrintText("Qty UM Item", psngX, psngY, psngWidth, psngLine, "L")
            pobjPDF.PrintText("Extended", psngX, psngY, psngWidth, psngLine, "R")
        End If
    End Sub

    ''' <summary>
    ''' The cell's text, or "" when the grid has no such column (retail inventory has no Price).
    ''' </summary>
    Private Function CellText(ByVal pdg As DataGridView, ByVal pobjRow As DataGridViewRow, ByVal pstrColumn As String) As String
        ' Returning "" for a missing column keeps Cells(name) from throwing when a grid has no
        ' such column.
        If Not pdg.Columns.Contains(pstrColumn) Then Return ""
        Dim objValue As Object = pobjRow.Cells(pstrColumn).Value
        If objValue Is Nothing OrElse objValue Is DBNull.Value Then Return ""
        Return objValue.ToString.Trim
    End Function

    ''' <summary>
    ''' The cell's amount with two decimals, or "" when the cell is empty or not a number.
    ''' </summary>
    Private Function FormatAmount(ByVal pdg As DataGridView, ByVal pobjRow As DataGridViewRow, ByVal pstrColumn As String) As String
        If Not pdg.Columns.Contains(pstrColumn) Then Return ""
        Dim objValue As Object = pobjRow.Cells(pstrColumn).Value
        ' The IsNumeric test means CDbl cannot fail here. For example, a value of 12.5 becomes
        ' "12.50".
        If objValue Is Nothing OrElse objValue Is DBNull.Value OrElse Not IsNumeric(objValue) Then Return ""
        Return FormatNumber(CDbl(objValue), 2)
    End Function

End Class
