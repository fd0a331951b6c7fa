''' <summary>
''' One label sheet: the page, its margins, and the grid of labels on it. Sizes are in inches; the
''' stock sheets are filled by the Load* functions and a stored one by LoadSheetFromDB (one
''' LabelSheets row).
''' </summary>
Public Class ClsSELTAVOLabelSheet

    Private mstrError As String = ""
    Private mintSheetID As Integer = 0
    Private mstrName As String = ""
    Private mstrDescription As String = ""
    Private msngPgHeight As Single = 11
    Private msngPgWidth As Single = 8.5
    Private msngMarTop As Single = 0.25
    Private msngMarBottom As Single = 0.25
    Private msngMarLeft As Single = 0.25
    Private msngMarRight As Single = 0.25
    Private mintRows As Integer = 10
    Private mintCols As Integer = 3
    Private msngLabWidth As Single = 2
    Private msngLabHeight As Single = 1
    Private msngColSpace As Single = 0
    Private msngRowSpace As Single = 0

#Region "Properties"
    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property
    Public Property IntSheetID As Integer
        Get
            Return mintSheetID
        End Get
        Set(value As Integer)
            mintSheetID = value
        End Set
    End Property
    Public Property StrName As String
        Get
            Return mstrName
        End Get
        Set(value As String)
            mstrName = value
        End Set
    End Property
    Public Property StrDescription As String
        Get
            Return mstrDescription
        End Get
        Set(value As String)
            mstrDescription = value
        End Set
    End Property
    Public Property SngPgHeight As Single
        Get
            Return msngPgHeight
        End Get
        Set(value As Single)
            msngPgHeight = value
        End Set
    End Property
    Public Property SngPgWidth As Single
        Get
            Return msngPgWidth
        End Get
        Set(value As Single)
            msngPgWidth = value
        End Set
    End Property
    Public Property SngMarTop As Single
        Get
            Return msngMarTop
        End Get
        Set(value As Single)
            msngMarTop = value
        End Set
    End Property
    Public Property SngMarBottom As Single
        Get
            Return msngMarBottom
        End Get
        Set(value As Single)
            msngMarBottom = value
        End Set
    End Property
    Public Property SngMarLeft As Single
        Get
            Return msngMarLeft
        End Get
        Set(value As Single)
            msngMarLeft = value
        End Set
    End Property
    Public Property SngMarRight As Single
        Get
            Return msngMarRight
        End Get
        Set(value As Single)
            msngMarRight = value
        End Set
    End Property
    Public Property IntRows As Integer
        Get
            Return mintRows
        End Get
        Set(value As Integer)
            mintRows = value
        End Set
    End Property
    Public Property IntCols As Integer
        Get
            Return mintCols
        End Get
        Set(value As Integer)
            mintCols = value
        End Set
    End Property
    Public Property SngLabWidth As Single
        Get
            Return msngLabWidth
        End Get
        Set(value As Single)
            msngLabWidth = value
        End Set
    End Property
    Public Property SngLabHeight As Single
        Get
            Return msngLabHeight
        End Get
        Set(value As Single)
            msngLabHeight = value
        End Set
    End Property
    Public Property SngColSpace As Single
        Get
            Return msngColSpace
        End Get
        Set(value As Single)
            msngColSpace = value
        End Set
    End Property
    Public Property SngRowSpace As Single
        Get
            Return msngRowSpace
        End Get
        Set(value As Single)
            msngRowSpace = value
        End Set
    End Property
    ''' <summary>
    ''' The label width in the units of the layouts' XPos and Width: points, 72 to the inch. For
    ''' example, a 2-5/8 inch label is 189 wide.
    ''' </summary>
    Public ReadOnly Property SngLabWidthPixels As Single
        Get
            Return msngLabWidth * 72
        End Get
    End Property
#End Region

#Region "Stock sheets"
    ''' <summary>
    ''' Fills every property of the sheet in one call; the stock loaders below use it.
    ''' </summary>
    Private Function LoadSheet(ByVal pstrName As String, ByVal pstrDescription As String,
                               ByVal psngPgHeight As Single, ByVal psngPgWidth As Single,
                               ByVal psngMarTop As Single, ByVal psngMarBottom As Single,
                               ByVal psngMarLeft As Single, ByVal psngMarRight As Single,
                               ByVal pintRows As Integer, ByVal pintCols As Integer,
                               ByVal psngLabWidth As Single, ByVal psngLabHeight As Single,
                               ByVal psngColSpace As Single, ByVal psngRowSpace As Single) As Boolean
        Try
            mintSheetID = 0
            mstrName = pstrName
            mstrDescription = pstrDescription
            msngPgHeight = psngPgHeight
            msngPgWidth = psngPgWidth
            msngMarTop = psngMarTop
            msngMarBottom = psngMarBottom
            msngMarLeft = psngMarLeft
            msngMarRight = psngMarRight
            mintRows = pintRows
            mintCols = pintCols
            msngLabWidth = psngLabWidth
            msngLabHeight = psngLabHeight
            msngColSpace = psngColSpace
            msngRowSpace = psngRowSpace
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Letter sheet, 3 across and 10 down, labels 2-5/8 by 1 inch.
    ''' </summary>
    Public Function LoadLetterAvery5160() As Boolean
        Return LoadSheet("Avery 5160 3x10", "Letter, 3 across 10 down, 2-5/8 x 1",
                         11, 8.5, 0.5, 0.5, 0.1875, 0.1875, 10, 3, 2.625, 1, 0.125, 0)
    End Function
    ''' <summary>
    ''' One label across, 2 inches wide and 1 inch tall, 10 down a letter page.
    ''' </summary>
    Public Function LoadCALRODOR1UP1by2() As Boolean
        Return LoadSheet("1 Up 1 x 2", "Letter, 1 across 10 down, 2 x 1",
                         11, 8.5, 0.5, 0.5, 0.25, 6.25, 10, 1, 2, 1, 0, 0)
    End Function
    ''' <summary>
    ''' One label across, 1-7/8 inches wide and 1-1/8 inches tall, 9 down a letter page.
    ''' </summary>
    Public Function LoadCALRODOR1UP118by178() As Boolean
        Return LoadSheet("1 Up 1-1/8 x 1-7/8", "Letter, 1 across 9 down, 1-7/8 x 1-1/8",
                         11, 8.5, 0.4375, 0.4375, 0.25, 6.375, 9, 1, 1.875, 1.125, 0, 0)
    End Function
    ''' <summary>
    ''' One label across, 2 inches wide and 1-1/8 inches tall, 9 down a letter page.
    ''' </summary>
    Public Function LoadCALRODOR1UP2by1pt125() As Boolean
        Return LoadSheet("1 Up 2 x 1-1/8", "Letter, 1 across 9 down, 2 x 1-1/8",
                         11, 8.5, 0.4375, 0.4375, 0.25, 6.25, 9, 1, 2, 1.125, 0, 0)
    End Function
    ''' <summary>
    ''' Letter sheet, 4 across and 13 down, labels 1-7/8 by 3/4 inch.
    ''' </summary>
    Public Function LoadCALRODOR4x13Sheet() As Boolean
        Return LoadSheet("4x13 Sheet", "Letter, 4 across 13 down, 1-7/8 x 3/4",
                         11, 8.5, 0.625, 0.625, 0.5, 0.5, 13, 4, 1.875, 0.75, 0, 0)
    End Function
    ''' <summary>
    ''' Letter sheet, 4 across and 10 down, labels 2 by 1 inch.
    ''' </summary>
    Public Function LoadCALRODOR4x10Sheet() As Boolean
        Return LoadSheet("4x10 Sheet", "Letter, 4 across 10 down, 2 x 1",
                         11, 8.5, 0.5, 0.5, 0.25, 0.25, 10, 4, 2, 1, 0, 0)
    End Function
    ''' <summary>
    ''' Letter sheet, 4 across and 8 down, labels 2 by 1-1/4 inches.
    ''' </summary>
    Public Function LoadCALRODOR4x8Sheet() As Boolean
        Return LoadSheet("4x8 Sheet", "Letter, 4 across 8 down, 2 x 1-1/4",
                         11, 8.5, 0.5, 0.5, 0.25, 0.25, 8, 4, 2, 1.25, 0, 0)
    End Function
    ''' <summary>
    ''' Letter sheet, 4 across and 8 down, labels 2 by 1 inch with 1/4 inch between the rows.
    ''' </summary>
    Public Function LoadCALRODOR4x8Sheetb() As Boolean
        Return LoadSheet("4x8 Sheet B", "Letter, 4 across 8 down, 2 x 1, spaced",
                         11, 8.5, 0.625, 0.625, 0.25, 0.25, 8, 4, 2, 1, 0, 0.25)
    End Function
#End Region

    ''' <summary>
    ''' Fills the sheet from its LabelSheets row. Returns False when no row has that SheetID or on
    ''' error (StrError set).
    ''' </summary>
    Public Function LoadSheetFromDB(ByVal pintSheetID As Integer) As Boolean
        Dim lblnLoaded As Boolean = False
        Try
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                sqlconn.Open()
                Using sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand
                    sqlcomm.CommandText = "SELECT * FROM LabelSheets WHERE SheetID = @SheetID"
                    sqlcomm.Parameters.AddWithValue("@SheetID", pintSheetID)
                    Using dr As SQLite.SQLiteDataReader = sqlcomm.ExecuteReader()
                        If dr.Read Then
                            mintSheetID = CInt(dr("SheetID"))
                            mstrName = dr("Name").ToString.Trim
                            mstrDescription = dr("Description").ToString.Trim
                            msngPgHeight = CSng(dr("PHInches"))
                            msngPgWidth = CSng(dr("PWInches"))
                            msngMarTop = CSng(dr("PMTopInches"))
                            msngMarBottom = CSng(dr("PMBotInches"))
                            msngMarLeft = CSng(dr("PMLeftInches"))
                            msngMarRight = CSng(dr("PMRightInches"))
                            mintRows = CInt(dr("PageRows"))
                            mintCols = CInt(dr("PageColumns"))
                            msngLabHeight = CSng(dr("LabHInches"))
                            msngLabWidth = CSng(dr("LabWInches"))
                            msngRowSpace = CSng(dr("RowSpacing"))
                            msngColSpace = CSng(dr("ColSpacing"))
                            lblnLoaded = True
                        End If
                    End Using
                End Using
            End Using
            Return lblnLoaded
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
