' Handles the voids list for the selected order in two ways. Thin wrappers ask the shared
' ObjSettings.ObjDatabase object to clear, load or count voids and copy its StrError into this
' class's StrError on failure. LoadVoids queries the SQLite database itself into the DtVoids
' table, and that query reads ObjSettings.ObjSelOrder, so an order must be selected first.
' IntCount reports the database object's line count and IntVoidsCount the rows in DtVoids, which
' are separate counts.
Imports System.Threading.Thread
Imports System.Linq
Imports System.Runtime.Serialization.Formatters.Binary

Imports Newtonsoft.Json
Imports WinSCP
Imports C1.Win.C1Input
Imports System.Windows.Forms
Imports System.Drawing

Imports NorleNo.modDEPGlobals
Imports System.Data.SQLite

Public Class ClsDEPVoids

    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Private mstrLog As String = ""
    '
    Private mstrVoidsPathFile As String = ObjSettings.StrDOVoidsPathFile
    '
    Private mdtVoids As DataTable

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
    ''' Field initializers run before this body, so the voids file path is read from ObjSettings
    ''' once per instance; a later change to StrDOVoidsPathFile needs a new instance.
    ''' </summary>
    Public Sub New()

        ' Each instance raises the shared intVoidsInstance counter. Cleanup only logs and does not
        ' lower it.
        Try
            ClearLog()
            AddToLog("clsDEPVoids : New.")
            ObjSettings.intVoidsInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try

    End Sub
    Public Sub Cleanup()

        Try
            AddToLog("clsDEPVoids : Cleanup")
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try

    End Sub

    Public Function ClearVoidsTable() As Boolean
        Try
            ' A False result from the database is turned into an exception so that its StrError
            ' reaches this class's StrError through a single catch; the load and count wrappers
            ' follow the same pattern.
            If Not ObjSettings.ObjDatabase.ClearVoids Then
                Throw New Exception(ObjSettings.ObjDatabase.StrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function LoadVoidsFromFile() As Boolean

        Try
            If Not ObjSettings.ObjDatabase.LoadVoidsFromFile(mstrVoidsPathFile) Then
                Throw New Exception(ObjSettings.ObjDatabase.StrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try

    End Function

    Public Function LoadVoidsCountFromDB() As Boolean

        Try
            If Not ObjSettings.ObjDatabase.LoadVoidsCountFromDB Then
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
                ' Counts lines held by the database object, not rows in DtVoids.
                Return ObjSettings.ObjDatabase.IntVoidsLines
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

#Region "Datatables"

    Public Property DtVoids() As DataTable
        Get
            Return mdtVoids
        End Get
        Set(ByVal pdt As DataTable)

            mdtVoids = pdt

        End Set
    End Property
    Public ReadOnly Property IntVoidsCount() As Integer
        Get

            Try

                ' Returns 0 when no table has been loaded, because the Nothing access is caught.
                Return DtVoids.Rows.Count

            Catch ex As Exception

                mstrError = ex.Message


                Return 0

            End Try

        End Get
    End Property
    Private Function ResetDT() As Boolean

        ' PROCEDURAL CODE.

        Try

            'delete an existing voids table
            If Not mdtVoids Is Nothing Then
                ' Replacing the table with a new, empty one means each LoadVoids starts from no
                ' rows, so a reload does not add to earlier results.
                mdtVoids = Nothing
            End If

            'create a new voids table
            mdtVoids = New DataTable

            Return True

        Catch ex As Exception

            AddToLog(ex.Message)

            Return False

        End Try

    End Function
    Public Function LoadVoids() As Boolean

        Try

            ResetDT()

            Dim mstrSQL As String
            Using cn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cn.Open()
                Dim cmd As System.Data.SQLite.SQLiteCommand
                cmd = cn.CreateCommand
                ' Qty is 0 when the order has no line for the item. Unit is the order line's unit
                ' unless it is 0 or absent; with no order line, L.Unit is null, the CASE yields
                ' null, and ifNull supplies the item's StdSell.
                mstrSQL = "select ifNull(L.Qty,0) as Qty, ifNull(case L.Unit when 0 then I.StdSell else L.Unit end,I.StdSell) as Unit "
                ' The customer price column is chosen by the item's StdSell unit, so StdSell 2
                ' selects P.U2Price. A StdSell outside 1 to 4, or no price row, gives 0.0.
                mstrSQL += ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0.0 end),0.0) as SSPrice "
                mstrSQL += ", ifNull(P.U1Retail,0.0) as Retail "
                mstrSQL += ",I.Whse,I.ItemNum,I.Item,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4 "
                mstrSQL += ",I.U4SS,I.QM4,I.UPC4,I.RtlPak,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand "
                mstrSQL += ",I.PHNum "
                mstrSQL += "from Voids V "
                mstrSQL += "join items I on (I.ItemNum = V.SKU) "
                ' The order ID is written into the SQL text as an integer string, while the
                ' customer and warehouse are bound as parameters.
                mstrSQL += "left Join orderlines L on (L.OrderID = " + ObjSettings.ObjSelOrder.IntOrderID.ToString + "  and L.ItemNum =I.ItemNum) "
                mstrSQL += "left join price P on (P.CustNum = @CustNum and P.ItemNum = I.ItemNum) "
                ' The customer number is cast to NUMERIC for the StoreID comparison but compared
                ' as given in the price join.
                mstrSQL += "Where V.StoreID = CAST(@CustNum AS NUMERIC) and I.Whse = @Whse "
                cmd.CommandText = mstrSQL
                cmd.Parameters.AddWithValue("@CustNum", ObjSettings.ObjSelOrder.StrCustNum)
                cmd.Parameters.AddWithValue("@Whse", ObjSettings.ObjSelOrder.StrWhse)
                Dim dr As SQLiteDataReader = cmd.ExecuteReader
                ' Load builds the columns from the reader's schema, which works because ResetDT
                ' left a table with no columns.
                mdtVoids.Load(dr)
                AddToLog(" Loaded: " & mdtVoids.Rows.Count)
                cmd.Dispose()
                cmd = Nothing
            End Using


            Return True

        Catch ex As Exception

            mstrError = ex.Message
            AddToLog(" *** : LoadVoids " + mstrError)

            Return False

        End Try

    End Function

#End Region

End Class
