Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

''' <summary>
''' The program's PDF writer over PdfSharp: one document, drawn page by page. The document starts
''' with its first page; NewPage adds the next. Positions and sizes are in points, from the page's
''' top left corner.
''' </summary>
Public Class ClsPDFSharp
    Private mobjDoc As PdfDocument
    Private mobjPage As PdfPage
    Private mobjGfx As XGraphics
    Private mobjFont As XFont = New XFont("Arial", 10)
    Private mobjBrush As XBrush = XBrushes.Black
    Private mobjPen As XPen = XPens.Black
    Private mblnFooterPageOf As Boolean = False
    Private msngMargin As Single = 36
    Private msngPageWidth As Single = 0
    Private msngPageHeight As Single = 0

    Shared Sub New()
        ' Off Windows, PdfSharp cannot read fonts through GDI: the fonts come from the system's
        ' font files instead.
        If gstrPathSep <> "\" AndAlso GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New ClsFileFontResolver()
        End If
    End Sub

    Public Sub New()
        mobjDoc = New PdfDocument()
        NewPage()
    End Sub

    ''' <summary>
    ''' Pages of the size given in points (a receipt roll) instead of letter.
    ''' </summary>
    Public Sub New(ByVal psngPageWidth As Single, ByVal psngPageHeight As Single)
        msngPageWidth = psngPageWidth
        msngPageHeight = psngPageHeight
        mobjDoc = New PdfDocument()
        NewPage()
    End Sub

    Public ReadOnly Property ObjDoc As PdfDocument
        Get
            Return mobjDoc
        End Get
    End Property

    Public Property ObjFont As XFont
        Get
            Return mobjFont
        End Get
        Set(value As XFont)
            If value IsNot Nothing Then mobjFont = value
        End Set
    End Property

    Public Property ObjBrush As XBrush
        Get
            Return mobjBrush
        End Get
        Set(value As XBrush)
            If value IsNot Nothing Then mobjBrush = value
        End Set
    End Property

    Public Property BlnFooterPageOf As Boolean
        Get
            Return mblnFooterPageOf
        End Get
        Set(value As Boolean)
            mblnFooterPageOf = value
        End Set
    End Property

    Public ReadOnly Property SngPageLeftMargin As Single
        Get
            Return msngMargin
        End Get
    End Property

    Public ReadOnly Property SngPageBotMargin As Single
        Get
            Return CSng(mobjPage.Height.Point) - msngMargin
        End Get
    End Property

    Public ReadOnly Property SngPageWidthAdj As Single
        Get
            Return CSng(mobjPage.Width.Point) - msngMargin
        End Get
    End Property

    Public Sub PrintDocmentInfo()
        mobjDoc.Info.Title = gstrAppName
        mobjDoc.Info.Creator = gstrAppName
    End Sub

    Public Sub NewPage()
        If mobjGfx IsNot Nothing Then mobjGfx.Dispose()
        mobjPage = mobjDoc.AddPage()
        If msngPageWidth > 0 Then
            mobjPage.Width = XUnit.FromPoint(msngPageWidth)
            mobjPage.Height = XUnit.FromPoint(msngPageHeight)
        Else
            mobjPage.Size = PageSize.Letter
        End If
        mobjGfx = XGraphics.FromPdfPage(mobjPage)
    End Sub

    ''' <summary>
    ''' Writes the text in the box given; pstrAlign "R" right-aligns it, "C" centres it, anything
    ''' else left-aligns it.
    ''' </summary>
    Public Sub PrintText(ByVal pstrText As String, ByVal psngX As Single, ByVal psngY As Single, ByVal psngWidth As Single, ByVal psngHeight As Single, ByVal pstrAlign As String)
        Dim objFormat As New XStringFormat With {.LineAlignment = XLineAlignment.Near}
        Select Case UCase(pstrAlign & "")
            Case "R"
                objFormat.Alignment = XStringAlignment.Far
            Case "C"
                objFormat.Alignment = XStringAlignment.Center
            Case Else
                objFormat.Alignment = XStringAlignment.Near
        End Select
        mobjGfx.DrawString(pstrText & "", mobjFont, mobjBrush, New XRect(psngX, psngY, psngWidth, psngHeight), objFormat)
    End Sub

    Public Sub PrintGraphicFromImage(ByVal pobjImage As XImage, ByVal psngX As Single, ByVal psngY As Single)
        If pobjImage IsNot Nothing Then mobjGfx.DrawImage(pobjImage, psngX, psngY)
    End Sub

    ''' <summary>
    ''' Draws the bar code with its anchor at the point given, in the current brush.
    ''' </summary>
    Public Sub PrintBarCode(ByVal pobjBarCode As BarCodes.BarCode, ByVal psngX As Single, ByVal psngY As Single)
        mobjGfx.DrawBarCode(pobjBarCode, mobjBrush, New XPoint(psngX, psngY))
    End Sub

    Public Sub PrintLine(ByVal psngX1 As Single, ByVal psngY1 As Single, ByVal psngX2 As Single, ByVal psngY2 As Single)
        mobjGfx.DrawLine(mobjPen, psngX1, psngY1, psngX2, psngY2)
    End Sub

    Public Sub PrintBox(ByVal psngX As Single, ByVal psngY As Single, ByVal psngWidth As Single, ByVal psngHeight As Single)
        mobjGfx.DrawRectangle(mobjPen, psngX, psngY, psngWidth, psngHeight)
    End Sub
End Class

''' <summary>
''' Gives PdfSharp every font family as DejaVu Sans (regular or bold) from the system's font files.
''' </summary>
Friend Class ClsFileFontResolver
    Implements IFontResolver
    Private Const mstrFontPath As String = "/usr/share/fonts/truetype/dejavu/"

    Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Return New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"))
    End Function

    Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
        Return System.IO.File.ReadAllBytes(mstrFontPath & faceName & ".ttf")
    End Function
End Class
