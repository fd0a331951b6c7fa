' Describes one element to be drawn on a PDF page: its kind, target page, position and size, plus
' the text, alignment, font, brush, image or extra string that drawing needs. ClsPDFData2 stores
' these items and looks them up by IntIndex. When a lookup fails it creates blank ones, so every
' field has a default that a blank item keeps.
Imports PdfSharp.Drawing

Public Class ClsPDFDataItem2

    ''' <summary>
    ''' Private, so outside code sees the kind only as the Integer returned by InteType, for example
    ''' 2 for inteLine.
    ''' </summary>
    Private Enum EnumType

        inteText = 0
        inteImage = 1
        inteLine = 2
        inteBox = 3
        inteCount = 4

    End Enum

    'local variable(s) to hold property value(s)
    Private mintIndex As Integer = 1
    Private minteType As EnumType = EnumType.inteText
    Private mimgImage As XImage
    Private mstrBCType As String = ""

    Private mstrText As String = ""
    ''' <summary>
    ''' The default page of 1 matches the starting page count in ClsPDFData2.
    ''' </summary>
    Private mintPage As Integer = 1
    Private msngPosX As Single = 0
    Private msngPosY As Single = 0
    Private msngWidth As Single = 0
    Private msngHeight As Single = 0
    ''' <summary>
    ''' Defaults to "L"; the setter accepts any string without checking it.
    ''' </summary>
    Private mstrAlign As String = "L"
    ''' <summary>
    ''' Font, brush and image start as Nothing and stay so until a caller sets them.
    ''' </summary>
    Private mobjFont As XFont
    Private mobjBrush As XBrush

    ''' <summary>
    ''' This is the value GetObject matches on. It defaults to 1, so callers that need distinct
    ''' lookups must assign unique values themselves.
    ''' </summary>
    Public Property IntIndex() As Integer
        Get
            IntIndex = mintIndex
        End Get
        Set(ByVal Value As Integer)
            mintIndex = Value
        End Set
    End Property
    Public Property InteType() As Integer
        Get
            InteType = minteType
        End Get
        Set(ByVal Value As Integer)
            ' CType does no range check here, so a value outside 0 to 4, such as 7, is stored as
            ' is and read back unchanged.
            minteType = CType(Value, EnumType)
        End Set
    End Property
    Public Property ImgImage() As XImage
        Get
            ImgImage = mimgImage
        End Get
        Set(ByVal Value As XImage)
            mimgImage = Value
        End Set
    End Property
    Public Property StrBCType() As String
        Get
            StrBCType = mstrBCType
        End Get
        Set(ByVal Value As String)
            mstrBCType = Value
        End Set
    End Property
    Public Property StrText() As String
        Get
            StrText = mstrText
        End Get
        Set(ByVal Value As String)
            mstrText = Value
        End Set
    End Property
    Public Property IntPage() As Integer
        Get
            IntPage = mintPage
        End Get
        Set(ByVal Value As Integer)
            mintPage = Value
        End Set
    End Property
    Public Property SngPosX() As Single
        Get
            SngPosX = msngPosX
        End Get
        Set(ByVal Value As Single)
            msngPosX = Value
        End Set
    End Property
    Public Property SngPosY() As Single
        Get
            SngPosY = msngPosY
        End Get
        Set(ByVal Value As Single)
            msngPosY = Value
        End Set
    End Property
    Public Property SngWidth() As Single
        Get
            SngWidth = msngWidth
        End Get
        Set(ByVal Value As Single)
            msngWidth = Value
        End Set
    End Property
    Public Property SngHeight() As Single
        Get
            SngHeight = msngHeight
        End Get
        Set(ByVal Value As Single)
            msngHeight = Value
        End Set
    End Property
    Public Property StrAlign() As String
        Get
            StrAlign = mstrAlign
        End Get
        Set(ByVal Value As String)
            mstrAlign = Value
        End Set
    End Property
    Public Property ObjFont() As XFont
        Get
            ObjFont = mobjFont
        End Get
        Set(ByVal Value As XFont)
            mobjFont = Value
        End Set
    End Property
    Public Property ObjBrush() As XBrush
        Get
            ObjBrush = mobjBrush
        End Get
        Set(ByVal Value As XBrush)
            mobjBrush = Value
        End Set
    End Property

End Class
