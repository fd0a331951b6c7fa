Public Class ClsSELTAVOLabelSheet
    Public Property IntSheetID As Integer
    Public Property StrName As String = ""
    Public Property StrDescription As String = ""
    Public Property SngPgHeight As Single = 11
    Public Property SngPgWidth As Single = 8.5
    Public Property SngMarTop As Single = 0.25
    Public Property SngMarBottom As Single = 0.25
    Public Property SngMarLeft As Single = 0.25
    Public Property SngMarRight As Single = 0.25
    Public Property IntRows As Integer = 10
    Public Property IntCols As Integer = 3
    Public Property SngLabWidth As Single = 2
    Public Property SngLabHeight As Single = 1
    Public Property SngColSpace As Single = 0
    Public Property SngRowSpace As Single = 0
    Public Property SngLabWidthPixels As Single = 0
    Public Function LoadLetterAvery5160() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR1UP1by2() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR1UP118by178() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR1UP2by1pt125() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR4x13Sheet() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR4x10Sheet() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR4x8Sheet() As Boolean
        Return True
    End Function
    Public Function LoadCALRODOR4x8Sheetb() As Boolean
        Return True
    End Function
    Public Function LoadSheetFromDB(ByVal pintSheetID As Integer) As Boolean
        Return False
    End Function
End Class
