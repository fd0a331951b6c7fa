''' <summary>
''' One label version (layout): its LabelVersions row, naming the sheet it is printed on. The
''' fields of the layout are the version's LabelVersionData rows.
''' </summary>
Public Class ClsSELTAVOLabelVersion

    Private mintVersionID As Integer = 0
    Private mintSheetID As Integer = 0
    Private mstrType As String = ""
    Private mstrName As String = ""

    Public Property IntVersionID As Integer
        Get
            Return mintVersionID
        End Get
        Set(value As Integer)
            mintVersionID = value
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
    ''' <summary>
    ''' The kind of label, e.g. "RSL" for the retail shelf labels.
    ''' </summary>
    Public Property StrType As String
        Get
            Return mstrType
        End Get
        Set(value As String)
            mstrType = value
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
End Class
