''' <summary>
''' ClsDEPUpc holds one UPC record as six public string fields, each paired with a public length
''' field, and fills them from a DataRow by column position. ClsDEPUpcs holds no records itself: it
''' asks the shared ObjSettings.ObjDatabase to load scans and reports the database's scan count,
''' keeping its own error text and progress log.
''' </summary>
Public Class ClsDEPUpc

    Public mstrUPCcode As String = NorleNo.modDEPGlobals.StrNull
    Public mintUPCcodeLength As Integer = 15
    '
    Public mstrItemNo As String = NorleNo.modDEPGlobals.StrNull
    Public mintItemNoLength As Integer = 6
    '
    Public mstrUnit As String = NorleNo.modDEPGlobals.StrNull
    Public mintUnitLength As Integer = 1
    '
    Public mstrEffDate As String = NorleNo.modDEPGlobals.StrNull
    Public mintEffDateLength As Integer = 8
    '
    Public mstrSeqNo As String = NorleNo.modDEPGlobals.StrNull
    Public mintSeqNoLength As Integer = 3
    '
    Public mstrStatus As String = NorleNo.modDEPGlobals.StrNull
    Public mintStatusLength As Integer = 1
    '

    Public Function Fill(ByVal pdr As DataRow) As Boolean

        Try

            ' Columns are read by position 0 to 5, so the row must give UPC, item number, unit,
            ' effective date, sequence and status in that order. A DBNull value fails the String
            ' conversion, and any fields already assigned before that column keep their new
            ' values.
            mstrUPCcode = pdr.Item(0)
            mstrItemNo = pdr.Item(1)
            mstrUnit = pdr.Item(2)
            mstrEffDate = pdr.Item(3)
            mstrSeqNo = pdr.Item(4)
            mstrStatus = pdr.Item(5)

            Return True

        Catch ex As Exception

            mstrError = ex.Message

            Return False

        End Try

    End Function

    Private mstrError As String = ""
    Public ReadOnly Property StrError() As String
        Get
            Return mstrError
        End Get
    End Property


End Class

Public Class ClsDEPUpcs

    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Private mstrLog As String = ""
    '
    Private mstrScansPathFile As String = ObjSettings.StrScanPathFile
    '
    ' Data tables.
    Private mdrFilteredRows() As DataRow

#Region "Public Properties"
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal pstr As String)
            mstrError = pstr
        End Set
    End Property
    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal pstr As String)
            mstrMessage = pstr
        End Set
    End Property

    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal value As String)
            mstrLog = value
        End Set
    End Property
    ' 
    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbNewLine
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The scans path is read from ObjSettings by a field initializer before this body runs.
    ''' </summary>
    Public Sub New()

        Try
            ClearLog()
            AddToLog("clsDEPUpcs : New.")
            ' Each instance raises the shared intUPCInstance counter; Cleanup only logs and does
            ' not lower it.
            ObjSettings.intUPCInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try

    End Sub
    Public Sub Cleanup()

        Try
            AddToLog("clsDEPUpcs : Cleanup")
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try

    End Sub

    Public Function LoadScansFromDB() As Boolean

        Try
            ' A False result from the database becomes an exception so its StrError lands in this
            ' class's StrError.
            If Not ObjSettings.ObjDatabase.LoadScansFromDB Then
                Throw New Exception(ObjSettings.ObjDatabase.StrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                ' The count comes from the database object rather than from any rows held here.
                Return ObjSettings.ObjDatabase.IntScanCount
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

End Class
