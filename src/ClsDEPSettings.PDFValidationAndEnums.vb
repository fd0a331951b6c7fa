' Builds PDF output in two stages: builder methods queue numbered drawing items into a ClsPDFData2
' collection, each tagged with a page and a type code, and the current font and brush set through
' this class are copied into text, line and box items as they are queued. ExportToPDF then replays
' the queue page by page through a ClsPDFSharp renderer, draws a footer rule on each page, saves
' the document and opens it. Alongside this sit a character-substitution routine, helpers that
' make sure an output folder exists, primary-screen queries and enums of numbered codes. Failures
' are caught and reported through mstrError or a ByRef error string, with a False result instead
' of an exception.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports C1.Win.C1Input
Imports PdfSharp
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Security.Cryptography

Partial Public Class ClsDEPSettings

    '
    '
    Private Function DecryptNumbers(ByVal pstr As String) As String

        ' Maps the input one character at a time through a fixed, case-sensitive table and returns
        ' the joined result. Each branch appends exactly one character, so the output always has
        ' the same length as the input.
        Try
            '
            Dim mstrEncrypted As String = ""
            '
            For Each xch As Char In pstr.ToCharArray
                ' Reading the table, a 1 becomes A and a W becomes a space, while V, c and q map
                ' to themselves.
                Select Case xch
                    Case "1"c
                        mstrEncrypted += "A"
                    Case "2"c
                        mstrEncrypted += "B"
                    Case "3"c
                        mstrEncrypted += "C"
                    Case "4"c
                        mstrEncrypted += "D"
                    Case "5"c
                        mstrEncrypted += "E"
                    Case "6"c
                        mstrEncrypted += "F"
                    Case "7"c
                        mstrEncrypted += "G"
                    Case "8"c
                        mstrEncrypted += "H"
                    Case "9"c
                        mstrEncrypted += "I"
                    Case "A"c
                        mstrEncrypted += "J"
                    Case "S"c
                        mstrEncrypted += "K"
                    Case "D"c
                        mstrEncrypted += "L"
                    Case "F"c
                        mstrEncrypted += "M"
                    Case "G"c
                        mstrEncrypted += "N"
                    Case "H"c
                        mstrEncrypted += "O"
                    Case "J"c
                        mstrEncrypted += "P"
                    Case "K"c
                        mstrEncrypted += "Q"
                    Case "L"c
                        mstrEncrypted += "R"
                    Case "Z"c
                        mstrEncrypted += "S"
                    Case "X"c
                        mstrEncrypted += "T"
                    Case "C"c
                        mstrEncrypted += "U"
                    Case "V"c
                        mstrEncrypted += "V"
                    Case "B"c
                        mstrEncrypted += "W"
                    Case "N"c
                        mstrEncrypted += "X"
                    Case "M"c
                        mstrEncrypted += "Y"
                    Case "Q"c
                        mstrEncrypted += "Z"
                    Case "z"c
                        mstrEncrypted += "a"
                    Case "x"c
                        mstrEncrypted += "b"
                    Case "c"c
                        mstrEncrypted += "c"
                    Case "v"c
                        mstrEncrypted += "d"
                    Case "b"c
                        mstrEncrypted += "e"
                    Case "n"c
                        mstrEncrypted += "f"
                    Case "m"c
                        mstrEncrypted += "g"
                    Case "a"c
                        mstrEncrypted += "h"
                    Case "s"c
                        mstrEncrypted += "i"
                    Case "d"c
                        mstrEncrypted += "j"
                    Case "f"c
                        mstrEncrypted += "k"
                    Case "g"c
                        mstrEncrypted += "l"
                    Case "h"c
                        mstrEncrypted += "m"
                    Case "j"c
                        mstrEncrypted += "n"
                    Case "k"c
                        mstrEncrypted += "o"
                    Case "l"c
                        mstrEncrypted += "p"
                    Case "q"c
                        mstrEncrypted += "q"
                    Case "w"c
                        mstrEncrypted += "r"
                    Case "e"c
                        mstrEncrypted += "s"
                    Case "r"c
                        mstrEncrypted += "t"
                    Case "t"c
                        mstrEncrypted += "u"
                    Case "y"c
                        mstrEncrypted += "v"
                    Case "u"c
                        mstrEncrypted += "w"
                    Case "i"c
                        mstrEncrypted += "x"
                    Case "o"c
                        mstrEncrypted += "y"
                    Case "p"c
                        mstrEncrypted += "z"
                    Case "W"c
                        mstrEncrypted += " "
                    Case "E"c
                        mstrEncrypted += "."
                    Case "R"c
                        mstrEncrypted += "1"
                    Case "T"c
                        mstrEncrypted += "2"
                    Case "Y"c
                        mstrEncrypted += "3"
                    Case "U"c
                        mstrEncrypted += "4"
                    Case "I"c
                        mstrEncrypted += "5"
                    Case "O"c
                        mstrEncrypted += "6"
                    Case "P"c
                        mstrEncrypted += "7"
                    Case "!"c
                        mstrEncrypted += "8"
                    Case "@"c
                        mstrEncrypted += "9"
                    Case "#"c
                        mstrEncrypted += "0"
                    Case "$"c
                        mstrEncrypted += "/"
                    Case "%"c
                        mstrEncrypted += "\"
                    Case "^"c
                        mstrEncrypted += ":"
                    Case "["c
                        mstrEncrypted += "!"
                    Case "]"c
                        mstrEncrypted += "@"
                    Case "{"c
                        mstrEncrypted += "#"
                    Case "}"c
                        mstrEncrypted += "$"
                    Case "|"c
                        mstrEncrypted += "%"
                    Case ";"c
                        mstrEncrypted += "^"
                    ' Any character not listed is copied as it is, for example 0, a comma or a
                    ' hyphen.
                    Case Else
                        mstrEncrypted += xch
                End Select
            Next
            '
            Return mstrEncrypted
            '
        Catch ex As Exception
            ' On failure, for instance a Nothing input whose ToCharArray call throws, the message
            ' is kept in mstrError and the input comes back unchanged, so callers must check
            ' mstrError to tell a failure from a normal result.
            mstrError = ex.Message
            Return pstr
        End Try


    End Function
    Public ReadOnly Property StrPDFFilename() As String
        Get
            Return mstrPDFFilename
        End Get
    End Property

    Public ReadOnly Property StrPDFOrder() As String
        Get
            Return mstrPDFOrder
        End Get
    End Property
    Public Property StrPDFLabel() As String
        Get
            Return mstrPDFLabel
        End Get
        Set(ByVal pstr As String)
            mstrPDFLabel = pstr
        End Set
    End Property
    Public Property ObjPDF() As ClsPDFSharp
        Get
            ' Created on first read. ExportToPDF uses the mobjPDF field directly, so this property
            ' must have been read or assigned before an export.
            If mobjPDF Is Nothing Then mobjPDF = New ClsPDFSharp()
            Return mobjPDF
        End Get
        Set(ByVal value As ClsPDFSharp)
            mobjPDF = value
        End Set
    End Property

    Public Property ObjPDFData() As ClsPDFData2
        Get
            ' Created lazily like ObjPDF. The queueing methods and ExportToPDF use the mobjPDFData
            ' field directly, so this property must have been read or assigned first; otherwise
            ' their Nothing access is caught and they return False.
            If mobjPDFData Is Nothing Then mobjPDFData = New ClsPDFData2()
            Return mobjPDFData
        End Get
        Set(ByVal value As ClsPDFData2)
            mobjPDFData = value
        End Set
    End Property

    Public Function SetFont(ByVal pstrFontName As String, ByVal pintFontSize As Integer, ByVal pblnBold As Boolean) As Boolean

        ' Sets the current font that later SetText, SetLine and SetBox calls copy into their
        ' items. A new Font is built each time, so items added earlier keep the font they were
        ' given. The font is made as PdfSharp's own XFont: a System.Drawing.Font converted to one
        ' needs Windows GDI.
        Try
            If pblnBold Then
                ObjPDF.ObjFont = New XFont(pstrFontName, pintFontSize, XFontStyle.Bold)
            Else
                ObjPDF.ObjFont = New XFont(pstrFontName, pintFontSize)
            End If
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    Public Function SetBrush(ByVal pbrush As XBrush) As Boolean

        Try
            ' Only the current brush changes. Items already queued keep the brush reference they
            ' were given, so a later SetBrush does not restyle them.
            ObjPDF.ObjBrush = pbrush
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    Public Function SetImage(ByVal pimage As XImage,
                             ByVal pintPage As Integer,
                             ByVal psngX As Single,
                             ByVal psngY As Single) As Boolean

        ' Images carry no font, brush or size; only the page and position are stored, and
        ' ExportToPDF passes just those to PrintGraphicFromImage.
        Try
            '
            Dim mobjItem As New ClsPDFDataItem2
            '
            mobjItem.IntIndex = mobjPDFData.Count() + 1
            ' The type code drives ExportToPDF's Select Case: 0 is text, 1 image, 2 line and 3
            ' box.
            mobjItem.InteType = 1
            mobjItem.ImgImage = pimage
            ' Pages count from 1. An item whose page lies outside 1 to the collection's IntPages
            ' is never matched by the export loop and is not drawn.
            mobjItem.IntPage = pintPage
            mobjItem.SngPosX = psngX
            mobjItem.SngPosY = psngY

            '
            mobjPDFData.Add(mobjItem)
            '
            Return True
            '
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    Public Function SetText(ByVal pstr As String,
                             ByVal pintPage As Integer,
                             ByVal psngX As Single,
                             ByVal psngY As Single,
                             ByVal psngWidth As Single,
                             ByVal psngHeight As Single,
                             ByVal pstrAlign As String) As Boolean

        Try
            '
            Dim mobjItem As New ClsPDFDataItem2
            '
            mobjItem.IntIndex = mobjPDFData.Count() + 1
            mobjItem.InteType = 0
            mobjItem.StrText = pstr
            mobjItem.IntPage = pintPage
            mobjItem.SngPosX = psngX
            mobjItem.SngPosY = psngY
            mobjItem.SngWidth = psngWidth
            mobjItem.SngHeight = psngHeight

            ' for string
            mobjItem.StrAlign = pstrAlign
            ' The font and brush in force at this moment are stored in the item, so a SetFont or
            ' SetBrush made afterwards does not change this text.
            mobjItem.ObjFont = ObjPDF.ObjFont
            mobjItem.ObjBrush = ObjPDF.ObjBrush

            '
            mobjPDFData.Add(mobjItem)
            '
            Return True
            '
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    Public Function SetLine(ByVal pintPage As Integer,
                         ByVal psngX As Single,
                         ByVal psngY As Single,
                         ByVal psngWidth As Single,
                         ByVal psngHeight As Single) As Boolean

        Try
            '
            Dim mobjItem As New ClsPDFDataItem2
            '
            mobjItem.IntIndex = mobjPDFData.Count() + 1
            mobjItem.InteType = 2
            ' This text is only a label; the line branch of ExportToPDF never reads StrText.
            mobjItem.StrText = "Draw a Line"
            mobjItem.IntPage = pintPage
            mobjItem.SngPosX = psngX
            mobjItem.SngPosY = psngY
            mobjItem.SngWidth = psngWidth
            mobjItem.SngHeight = psngHeight

            ' for string
            mobjItem.ObjFont = ObjPDF.ObjFont
            ' Lines and boxes also keep the current style, which ExportToPDF loads into the
            ' renderer before drawing them.
            mobjItem.ObjBrush = ObjPDF.ObjBrush

            '
            mobjPDFData.Add(mobjItem)
            '
            Return True
            '
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    Public Function SetBox(ByVal pintPage As Integer,
                         ByVal psngX As Single,
                         ByVal psngY As Single,
                         ByVal psngWidth As Single,
                         ByVal psngHeight As Single) As Boolean

        Try
            '
            Dim mobjItem As New ClsPDFDataItem2
            '
            mobjItem.IntIndex = mobjPDFData.Count() + 1
            mobjItem.InteType = 3
            ' As with lines, this label is not drawn by the box branch.
            mobjItem.StrText = "Draw a Box"
            mobjItem.IntPage = pintPage
            mobjItem.SngPosX = psngX
            mobjItem.SngPosY = psngY
            mobjItem.SngWidth = psngWidth
            mobjItem.SngHeight = psngHeight

            ' for string
            mobjItem.ObjFont = ObjPDF.ObjFont
            mobjItem.ObjBrush = ObjPDF.ObjBrush

            '
            mobjPDFData.Add(mobjItem)
            '
            Return True
            '
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    Public Function ExportToPDF(ByVal pstrPDFFilename As String) As Boolean

        ' For each page from 1 to IntPages the whole queue is scanned and only the items tagged
        ' with that page are rendered. Work therefore grows with pages times items, and items on
        ' one page are drawn in queue order, with later ones drawn over earlier ones.
        Try
            '
            '   No range for now. print all objects.
            '
            Dim mintPages As Integer
            Dim x As Integer, xx As Integer

            Dim mobjItem As ClsPDFDataItem2

            ' Get count of pages
            mintPages = mobjPDFData.IntPages
            ' Docment info
            mobjPDF.PrintDocmentInfo()

            ' loop through items and push them to document
            For x = 1 To mintPages
                ' The renderer's document is treated as already holding page 1, so a page is added
                ' only from the second page on. With IntPages at 0 nothing is drawn, but the
                ' document is still saved.
                If x > 1 Then
                    mobjPDF.NewPage()
                End If
                ' loop through all the items and print those in this page
                For xx = 1 To mobjPDFData.Count
                    mobjItem = mobjPDFData.Item(xx)
                    ' 

                    mobjPDF.ObjFont = mobjItem.ObjFont
                    ' Font and brush are loaded for every item before the page test, so items on
                    ' other pages also pass through the renderer's current style.
                    mobjPDF.ObjBrush = mobjItem.ObjBrush

                    If x = mobjItem.IntPage Then
                        Select Case mobjItem.InteType
                            Case 0
                                ' string
                                mobjPDF.PrintText(mobjItem.StrText,
                                                  mobjItem.SngPosX,
                                                  mobjItem.SngPosY,
                                                  mobjItem.SngWidth,
                                                  mobjItem.SngHeight,
                                                  mobjItem.StrAlign)
                            Case 1
                                ' image
                                mobjPDF.PrintGraphicFromImage(mobjItem.ImgImage,
                                                  mobjItem.SngPosX,
                                                  mobjItem.SngPosY)
                            Case 2
                                ' Line
                                mobjPDF.PrintLine(mobjItem.SngPosX,
                                                    mobjItem.SngPosY,
                                                    mobjItem.SngWidth,
                                                    mobjItem.SngHeight)
                            Case 3
                                ' Box
                                mobjPDF.PrintBox(mobjItem.SngPosX,
                                                    mobjItem.SngPosY,
                                                    mobjItem.SngWidth,
                                                    mobjItem.SngHeight)
                            ' Unknown type codes are printed as text rather than skipped.
                            Case Else
                                ' string
                                mobjPDF.PrintText(mobjItem.StrText,
                                                  mobjItem.SngPosX,
                                                  mobjItem.SngPosY,
                                                  mobjItem.SngWidth,
                                                  mobjItem.SngHeight,
                                                  mobjItem.StrAlign)
                        End Select
                    End If
                Next

                'Footer Info
                '------------------------------------------------------------------------------------------
                '
                mobjPDF.BlnFooterPageOf = False
                ' After each page's items, a rule is drawn at the bottom margin, starting at the
                ' left margin and using the adjusted page width.
                mobjPDF.PrintLine(mobjPDF.SngPageLeftMargin, mobjPDF.SngPageBotMargin, mobjPDF.SngPageWidthAdj, mobjPDF.SngPageBotMargin)

            Next

            ' Saving happens only after every page is built, so an exception earlier means nothing
            ' is saved.
            mobjPDF.ObjDoc.Save(pstrPDFFilename)
            ' If this launch fails, the PDF is already on disk but the method still returns False.
            Process.Start(pstrPDFFilename)

            Return True
            '
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    Public Function PerformPathFileValidation(ByVal pstrPath As String, ByVal pstrPathFile As String, ByRef pstrError As String) As Boolean

        ' PROCEDURAL CODE.

        Dim mstrProcedure As String = ""

        ' Creates pstrPath, with any missing parent folders, when it does not exist. The result
        ' reflects only this folder step, so True does not mean that pstrPathFile exists.
        Try

            If Not System.IO.Directory.Exists(pstrPath) Then
                Call System.IO.Directory.CreateDirectory(pstrPath)
            End If

            If Not System.IO.File.Exists(pstrPathFile) Then
            End If
            '
            Return True

        Catch ex As Exception

            ' Errors go back through the ByRef pstrError with the method name prefixed, not
            ' through mstrError.
            mstrProcedure = "PerformPathFileValidation: " & ex.Message

            pstrError = mstrProcedure

            Return False

        End Try

    End Function
    Public Function PerformPathFileValidation(ByVal pstrPathFilename As String, ByRef pstrError As String) As Boolean


        Dim mstrProcedure As String = ""

        Try


            ' The folder is everything before the last backslash: for C:\Data\out.pdf, LastIndexOf
            ' gives 7 and the folder is C:\Data. A name without a backslash gives -1, Substring
            ' throws, and the outer handler returns False; forward slashes are not treated as
            ' separators.
            Dim mintSlash As Integer = pstrPathFilename.LastIndexOf("\")
            Dim mstrPath As String = pstrPathFilename.Substring(0, mintSlash)
            '

            Try

                ' Folder-creation errors are caught here but reported in the same format as the
                ' outer handler, so callers see one message shape either way.
                If Not System.IO.Directory.Exists(mstrPath) Then
                    Call System.IO.Directory.CreateDirectory(mstrPath)
                End If

            Catch ex As Exception
                mstrProcedure = "PerformPathFileValidation: " & ex.Message
                pstrError = mstrProcedure
                Return False
            End Try

            If Not System.IO.File.Exists(pstrPathFilename) Then
            End If
            '
            Return True

        Catch ex As Exception

            ' Also catches a Nothing filename, which fails at LastIndexOf.
            mstrProcedure = "PerformPathFileValidation: " & ex.Message

            pstrError = mstrProcedure

            Return False

        End Try

    End Function
    Public Function ScreenResolution() As String
        ' Only the full bounds of the primary screen are used, so other monitors are ignored; a
        ' 1920 by 1080 display gives 1920 X 1080.
        Dim mintWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim mintHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Return mintWidth & " X " & mintHeight
    End Function

    Public Function Orientation() As String
        Dim mintHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim mintWidth As Integer = Screen.PrimaryScreen.Bounds.Width

        ' Only a strictly taller screen is Portrait; a square screen reports Landscape.
        If mintHeight > mintWidth Then
            Return "Portrait"
        End If
        Return "Landscape"
    End Function

#Region "Enums"
    ''' <summary>
    ''' Values run from 0 to 2, and inteCount, at 3, equals the number of modes.
    ''' </summary>
    Public Enum EnumMode
        inteSalesman = 0
        inteCustomer
        inteCorporate
        inteCount
    End Enum
    ''' <summary>
    ''' Values start at 1, so 0 is not a member. inteCount is 5, one past the last value, so a loop
    ''' over license types runs from 1 to inteCount - 1.
    ''' </summary>
    Public Enum EnumLicenseType
        inteZALVERIA = 1
        inteDEA = 2
        inteDEP = 3
        inteDEPi = 4
        inteCount = 5
    End Enum
    ''' <summary>
    ''' inteCount takes 2, the number of distribution types.
    ''' </summary>
    Public Enum EnumDistType
        inteCALRODOR = 0
        inteSL = 1
        inteCount
    End Enum

    ''' <summary>
    ''' inteINIInvalid is 0 and the groups after it take 1 to 7 in order, so inserting a member
    ''' renumbers every later one.
    ''' </summary>
    Public Enum GenuINIGroup
        inteINIInvalid = 0
        inteINIHost
        inteINIDevice
        inteINIMode
        inteINILibrary
        inteINISheet
        inteINIVersion
        inteINIReasons
    End Enum


#End Region

End Class
