Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Public Class ClsPDFSharp
    Public Property ObjFont As Object
    Public Property ObjBrush As XBrush
    Public Property BlnFooterPageOf As Boolean
    Public ReadOnly Property SngPageLeftMargin As Single
    Public ReadOnly Property SngPageBotMargin As Single
    Public ReadOnly Property SngPageWidthAdj As Single
    Public ReadOnly Property ObjDoc As New PdfDocument
    Public Sub PrintDocmentInfo()
    End Sub
    Public Sub NewPage()
    End Sub
    Public Sub PrintText(ByVal pstrText As String, ByVal psngX As Single, ByVal psngY As Single, ByVal psngW As Single, ByVal psngH As Single, ByVal pstrAlign As String)
    End Sub
    Public Sub PrintGraphicFromImage(ByVal pimg As XImage, ByVal psngX As Single, ByVal psngY As Single)
    End Sub
    Public Sub PrintLine(ByVal psngX1 As Single, ByVal psngY1 As Single, ByVal psngX2 As Single, ByVal psngY2 As Single)
    End Sub
    Public Sub PrintBox(ByVal psngX As Single, ByVal psngY As Single, ByVal psngW As Single, ByVal psngH As Single)
    End Sub
End Class
