''' <summary>
''' Data for one row of the OrderLine table
''' </summary>
Public Class ClsSQLOrderLine
    ''' <summary>
    ''' Holds the message of the most recent exception caught by any method in this class; nothing
    ''' here clears it, so it keeps the last failure until the StrError setter replaces it.
    ''' </summary>
    Private mstrError As String = ""
    ''' <summary>
    ''' Text built up by AddToLog, one message per line; it grows until ClearLog empties it.
    ''' </summary>
    Private mstrLog As String = ""
    Private mintOrderID As Integer = 0
    Private mstrLineNum As String = ""
    Private mstrWhse As String = ""
    Private mstrItem As String = ""
    Private mstrUnit As String = ""
    ''' <summary>
    ''' Quantity and price are kept as strings exactly as read from the row, while the extended
    ''' amount is held separately as a Single.
    ''' </summary>
    Private mstrQty As String = ""
    Private mstrUM As String = ""
    Private mstrItemDesc As String = ""
    Private mstrRtlPak As String = ""
    Private mstrPrice As String = ""
    Private mstrCR As String = ""
    Private mstrOverride As String = ""
    ''' <summary>
    ''' A Single carries about seven significant digits, so an extended amount read into it can lose
    ''' cents on large values.
    ''' </summary>
    Private mcurExtended As Single = 0

#Region "Properties"
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True after emptying the log; on failure it returns False and leaves the message in
    ''' StrError rather than in the log.
    ''' </summary>
    Public Function ClearLog() As Boolean
        Try
            'Clear the log string
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The parameter has no declared type, so any value is joined with the &amp; operator; each
    ''' call appends a line break, so logging "a" then "b" leaves "a", newline, "b", newline.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            'Add message to log string
            mstrLog += pstrMessage & vbNewLine
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Public Property IntOrderID() As Integer
        Get
            Return mintOrderID
        End Get
        Set(ByVal Value As Integer)
            mintOrderID = Value
        End Set
    End Property

    Public Property StrLineNum() As String
        Get
            Return mstrLineNum
        End Get
        Set(ByVal Value As String)
            mstrLineNum = Value
        End Set
    End Property

    Public Property StrWhse() As String
        Get
            Return mstrWhse
        End Get
        Set(ByVal Value As String)
            mstrWhse = Value
        End Set
    End Property

    Public Property StrItem() As String
        Get
            Return mstrItem
        End Get
        Set(ByVal Value As String)
            mstrItem = Value
        End Set
    End Property

    Public Property StrUnit() As String
        Get
            Return mstrUnit
        End Get
        Set(ByVal Value As String)
            mstrUnit = Value
        End Set
    End Property

    Public Property StrQty() As String
        Get
            Return mstrQty
        End Get
        Set(ByVal Value As String)
            mstrQty = Value
        End Set
    End Property

    Public Property StrUM() As String
        Get
            Return mstrUM
        End Get
        Set(ByVal Value As String)
            mstrUM = Value
        End Set
    End Property

    Public Property StrItemDesc() As String
        Get
            Return mstrItemDesc
        End Get
        Set(ByVal Value As String)
            mstrItemDesc = Value
        End Set
    End Property

    Public Property StrRtlPak() As String
        Get
            Return mstrRtlPak
        End Get
        Set(ByVal Value As String)
            mstrRtlPak = Value
        End Set
    End Property

    Public Property StrPrice() As String
        Get
            Return mstrPrice
        End Get
        Set(ByVal Value As String)
            mstrPrice = Value
        End Set
    End Property

    Public Property StrCR() As String
        Get
            Return mstrCR
        End Get
        Set(ByVal Value As String)
            mstrCR = Value
        End Set
    End Property

    Public Property StrOverride() As String
        Get
            Return mstrOverride
        End Get
        Set(ByVal Value As String)
            mstrOverride = Value
        End Set
    End Property

    Public Property CurExtended() As Single
        Get
            Return mcurExtended
        End Get
        Set(ByVal Value As Single)
            mcurExtended = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a short text dump of the shared line-instance counter and this line's order ID; on
    ''' error it logs the message and returns whatever text was built before the failure.
    ''' </summary>
    Public Function DebugPrint() As String
        Dim strPrint As String = ""

        Try
            ' If reading the shared counter throws, strPrint is still the empty string, so the
            ' caller gets "" while the error goes to both StrError and the log.
            strPrint = "Instances: " & ObjSettings.intOrdLinesInstance & vbNewLine
            strPrint = strPrint & "OrderID:   " & mintOrderID.ToString() & vbNewLine

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try
        Return strPrint
    End Function
#End Region

    ''' <summary>
    ''' Copies each column by name into its field, converting each value implicitly to the field's
    ''' type; a missing column or an unconvertible value such as DBNull throws, and the method
    ''' returns False with the message in StrError.
    ''' </summary>
    Public Function Fill(ByVal pdr As DataRow) As Boolean
        Try
            'fill the data
            mintOrderID = pdr("OrderID")
            ' Fields are assigned one by one, so a failure partway leaves a mix: if Price is
            ' DBNull, OrderID through RtlPak already hold the new row's values while Price, CR,
            ' Override and Extended keep their old ones.
            mstrWhse = pdr("Whse")
            mstrLineNum = pdr("LineNum")
            mstrItem = pdr("Item")
            mstrUnit = pdr("Unit")
            mstrQty = pdr("Qty")
            mstrUM = pdr("UM")
            mstrItemDesc = pdr("ItemDesc")
            mstrRtlPak = pdr("RtlPak")
            mstrPrice = pdr("Price")
            mstrCR = pdr("CR")
            mstrOverride = pdr("Override")
            ' A decimal or numeric column is narrowed to Single here, with the precision limit of
            ' that type.
            mcurExtended = pdr("Extended")

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function FillNew(ByVal pdr As DataRow) As Boolean
        Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function Copy(ByVal pobjSrcItem As ClsDEPItem) As Boolean
        Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


    Public Function CalculatePrice() As Boolean
        Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Both the success path and the error path return 0, so a caller can tell a failure from a
    ''' zero price only by checking StrError.
    ''' </summary>
    Private Function GetRegularPrice(ByVal pstrCustItem As String, ByVal pstrUnit As String) As Single
        Try

            Return 0
        Catch ex As Exception
            mstrError = ex.Message
            Return 0
        End Try
    End Function

End Class
