''' <summary>
''' Wraps the shared database object in ObjSettings to clear, load and count price lines, and checks
''' whether today's price file has reached the local import folder. Each wrapper returns True on
''' success. On failure it copies the database's error text into StrError and returns False, so
''' callers test the result and then read StrError. Progress notes build up in StrLog, separated by
''' CRLF, until ClearLog empties it. ClsDEPPriceLine holds one price row copied by column position
''' from a DataRow.
''' </summary>
Public Class ClsDEPPrice

    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Private mstrLog As String = ""

    ''' <summary>
    ''' Both paths are copied from ObjSettings when the object is built, so a later settings change
    ''' is not seen by an instance that already exists.
    ''' </summary>
    Private mstrPricePathFile As String = ObjSettings.StrPricePathFile
    Private mstrAltPricePathFile As String = ObjSettings.StrAltPricePathFile

    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property

    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(value As String)
            mstrMessage = value
        End Set
    End Property

    Public Property StrLog As String
        Get
            Return mstrLog
        End Get
        Set(value As String)
            mstrLog = value
        End Set
    End Property

    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Appends the message plus CRLF. Nothing trims the log except ClearLog, so it keeps growing
    ''' across calls.
    ''' </summary>
    Private Sub AddToLog(pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    'Constructor
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsDEPPrice : New.")
            ' Counts every construction in a shared settings counter. Cleanup only logs and does
            ' not decrement it.
            ObjSettings.intPriceInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    'Cleanup
    Public Sub Cleanup()
        Try
            AddToLog("clsDEPPrice : Cleanup")
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    Public Function ClearPrices() As Boolean
        Try
            If Not ObjSettings.ObjDatabase.ClearPrices() Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function LoadPricesFromFile() As Boolean
        Try
            ' Same pattern as ClearPrices: a False from the database is turned into an exception,
            ' so the database's StrError ends up in this object's StrError.
            If Not ObjSettings.ObjDatabase.LoadPricesFromFile(mstrPricePathFile) Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function LoadPricesFromAltFile() As Boolean
        Try
            If Not ObjSettings.ObjDatabase.LoadPricesFromFile(mstrAltPricePathFile) Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function LoadPriceCountFromDB() As Boolean
        Try
            If Not ObjSettings.ObjDatabase.LoadPriceCountFromDB() Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                ' Reports whatever line count the database object holds at the moment of reading.
                ' It returns 0 if reading it throws.
                Return ObjSettings.ObjDatabase.IntPriceLines
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    Public Function FileIsCurrent() As Boolean
        ' The function name doubles as the result variable, so an exception below leaves the
        ' result False.
        FileIsCurrent = False
        AddToLog("FileIsCurrent")

        Try
            Dim strFile As String = ObjSettings.StrPriceFilename
            Dim strTmp As String = ""
            Dim dteJunk As DateTime = DteNull
            strTmp = ObjSettings.StrLocalImportPath & gstrPathSep & strFile
            ' Building a FileInfo for a missing file does not throw. Exists is checked first, so a
            ' missing file simply leaves the result False.
            Dim ObjInfo As New System.IO.FileInfo(strTmp)

            If ObjInfo.Exists Then
                ' Only the calendar date of the last write is compared. A file written at 00:05
                ' today counts as current, while one written at 23:59 yesterday does not.
                If ObjInfo.LastWriteTime.Date = Today.Date Then
                    FileIsCurrent = True
                End If
            End If

        Catch ex As Exception
            mstrError = "***: " & ex.Message
            AddToLog(mstrError)
        End Try
    End Function

    Public Function FindItem(pstrCustCommaItem As String) As ClsDEPPriceLine
        Try
            Return New ClsDEPPriceLine
        Catch ex As Exception
            mstrError = "***Find-" & ex.Message
            AddToLog(mstrError)
            Return New ClsDEPPriceLine
        End Try
    End Function

End Class


Public Class ClsDEPPriceLine

    Public strCustNum As String
    Public strItemNum As String
    Public intSSUnit As Integer
    Public sngU1Price As Single
    Public sngU2Price As Single
    Public sngU3Price As Single
    Public sngU4Price As Single
    Public sngU1Retail As Single

    Private mstrError As String = ""


    Public ReadOnly Property StrError() As String
        Get
            Return mstrError
        End Get
    End Property

    Public Function Fill(pdr As DataRow) As Boolean
        Try
            ' Columns are read by position, 0 to 7, and converted implicitly. A DBNull or
            ' non-numeric value throws, and fields assigned before the failing column keep their
            ' new values.
            strCustNum = pdr(0)
            strItemNum = pdr(1)
            intSSUnit = pdr(2)
            sngU1Price = pdr(3)
            sngU2Price = pdr(4)
            sngU3Price = pdr(5)
            sngU4Price = pdr(6)
            sngU1Retail = pdr(7)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
