''' <summary>
''' Describes one file by its name, its created and modified text, and its line count, all loaded
''' from a DataRow by Fill. Fill returns False and keeps the exception text in StrError when a
''' column is missing or will not convert. BlnIsCurrent parses the modified text as a date and
''' compares it with today.
''' </summary>
Public Class ClsSELTAVOFile


#Region " Properties "

    Private mstrFilename As String = StrNull
    Private mstrCreated As String = StrNull
    Private mstrModified As String = StrNull
    Private mintLines As Integer = 0
    Private mstrError As String = ""

    Public Sub New()


    End Sub

    Public ReadOnly Property StrError() As String
        Get
            StrError = mstrError
        End Get
    End Property

    Public ReadOnly Property StrFilename() As String
        Get
            StrFilename = mstrFilename
        End Get
    End Property

    Public ReadOnly Property StrCreated() As String
        Get
            StrCreated = mstrCreated
        End Get
    End Property

    Public ReadOnly Property StrModified() As String
        Get
            StrModified = mstrModified
        End Get
    End Property

    Public ReadOnly Property IntLines() As String
        Get
            ' The Integer count is returned through a String-typed property, so callers get it as
            ' text.
            IntLines = mintLines
        End Get
    End Property

    Public ReadOnly Property BlnIsCurrent() As Boolean
        Get
            ' CDate throws if the modified text is not a date, and a value carrying a non-midnight
            ' time never equals today's midnight.
            If CDate(StrModified) = Today.Date Then
                BlnIsCurrent = True
            Else
                BlnIsCurrent = False
            End If
        End Get
    End Property

#End Region

#Region " Functions "

    Public Function Fill(ByVal pdr As DataRow) As Boolean

        Fill = False

        ' Columns are read by position 0 to 3, so fields assigned before a failing column keep
        ' their new values.
        Try

            'Gather the properties
            mstrFilename = pdr.Item(0)
            mstrCreated = pdr.Item(1)
            mstrModified = pdr.Item(2)
            mintLines = pdr.Item(3)

            Fill = True

        Catch objException As Exception
            mstrError = objException.Message
            Fill = False
        End Try

    End Function

#End Region

End Class
