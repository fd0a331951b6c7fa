' Loads lists of classification rows from a SQLite Classes table into in-memory DataTables. There
' is one table per class type: 'IC', 'SC', 'PC', 'BR' and 'IH', with 'IH' loaded twice using
' different display text. Each row holds ClsNum, ClsName and a combined Display string. Each Load
' method swaps in a fresh table, opens its own connection from ObjSettings.objDatabase.StrConn,
' runs a SELECT ordered by the shared sort setting, then builds columns and copies rows by name.
' The count properties load on demand when their table is empty and ObjSettings.BlnCALRODORClasses
' is set. Errors are caught inside each member, which reports them through StrError, a False or 0
' result, or the text log.
Imports System.Data.SQLite
Imports System.IO

Public Class ClsDEPClasses

#Region " Variables "
    ''' <summary>
    ''' Holds the most recent error message. Each failing member overwrites it, so after several
    ''' failures only the last one remains readable through StrError.
    ''' </summary>
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    ''' <summary>
    ''' Running text log with one entry per line, appended by AddToLog. It grows until ClearLog
    ''' runs, which the constructor does first.
    ''' </summary>
    Private mstrLog As String = ""
    ''' <summary>
    ''' One table per class type. Each Load method replaces the field with a new DataTable, so a
    ''' table a caller got earlier from a Dt property keeps its old rows.
    ''' </summary>
    Private mdtCategories As DataTable
    Private mdtSalesClasses As DataTable
    Private mdtProductClasses As DataTable
    Private mdtBrands As DataTable
    Private mdtProductHeadings As DataTable
    ''' <summary>
    ''' Filled from the same 'IH' rows as mdtProductHeadings, but its Display text puts the name
    ''' before the number.
    ''' </summary>
    Private mdtProductHeadings2 As DataTable
    Private mdrFilteredRows() As DataRow

    Public Property StrError() As String
        Get
            Return Me.mstrError
        End Get
        Set(ByVal value As String)
            mstrError = value
        End Set
    End Property

    Public Property StrMessage() As String
        Get
            Return Me.mstrMessage
        End Get
        Set(ByVal value As String)
            mstrMessage = value
        End Set
    End Property

    Public Property StrLog() As String
        Get
            Return Me.mstrLog
        End Get
        Set(ByVal value As String)
            mstrLog = value
        End Set
    End Property

    Public Function ClearLog() As Boolean
        Try
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes Object so both strings and row counts can be passed. The &amp; operator turns the
    ''' value into text before the newline is added.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage As Object)
        Try
            mstrLog += pstrMessage & vbNewLine
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
#End Region


#Region " Constructor / Destructor "
    Public Sub New()
        Try
            ' Clearing first makes the constructor's own entry the first line of a new instance's
            ' log.
            Me.ClearLog()
            Me.AddToLog("clsDEPClasses: New")

            ' Shared counter on ObjSettings, raised once for every instance built.
            ObjSettings.intClassInstance += 1

            ' These fields have no initializers, so in a new instance each check is true and six
            ' empty tables with no columns are created. That empty, column-less state is what
            ' LoadClasses tests for.
            If mdtCategories Is Nothing Then
                AddToLog("...create new mdtCategories.")
                mdtCategories = New DataTable
            End If
            If mdtSalesClasses Is Nothing Then
                AddToLog("...create new mdtSalesClasses.")
                mdtSalesClasses = New DataTable
            End If
            If mdtProductClasses Is Nothing Then
                AddToLog("...create new mdtProductClasses.")
                mdtProductClasses = New DataTable
            End If
            If mdtBrands Is Nothing Then
                AddToLog("...create new mdtBrands.")
                mdtBrands = New DataTable
            End If
            If mdtProductHeadings Is Nothing Then
                AddToLog("...create new mdtProductHeadings.")
                mdtProductHeadings = New DataTable
            End If
            If mdtProductHeadings2 Is Nothing Then
                AddToLog("...create new mdtProductHeadings2.")
                mdtProductHeadings2 = New DataTable
            End If

        Catch ex As Exception
            ' Errors here are only logged with a *** prefix; StrError is not set.
            AddToLog("***" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Logs each table's row count, then clears and disposes it. The fields still point at the
    ''' disposed tables, and the Dt getters only recreate a table when the field is Nothing, so they
    ''' keep returning these. Only the filtered-row array is set to Nothing.
    ''' </summary>
    Public Sub Cleanup()
        Try
            Me.AddToLog("clsDEPClasses: Cleanup")
            If mdtCategories IsNot Nothing Then
                AddToLog("...mdtCategories: " & mdtCategories.Rows.Count)
                mdtCategories.Clear()
                mdtCategories.Dispose()
            End If
            If mdtSalesClasses IsNot Nothing Then
                AddToLog("...mdtSalesClasses: " & mdtSalesClasses.Rows.Count)
                mdtSalesClasses.Clear()
                mdtSalesClasses.Dispose()
            End If
            If mdtProductClasses IsNot Nothing Then
                AddToLog("...mdtProductClasses: " & mdtProductClasses.Rows.Count)
                mdtProductClasses.Clear()
                mdtProductClasses.Dispose()
            End If

            If mdtBrands IsNot Nothing Then
                AddToLog("...mdtBrands: " & mdtBrands.Rows.Count)
                mdtBrands.Clear()
                mdtBrands.Dispose()
            End If

            If mdtProductHeadings IsNot Nothing Then
                AddToLog("...mdtProductHeadings: " & mdtProductHeadings.Rows.Count)
                mdtProductHeadings.Clear()
                mdtProductHeadings.Dispose()
            End If

            If mdtProductHeadings2 IsNot Nothing Then
                AddToLog("...mdtProductHeadings2: " & mdtProductHeadings2.Rows.Count)
                mdtProductHeadings2.Clear()
                mdtProductHeadings2.Dispose()
            End If

            If mdrFilteredRows IsNot Nothing Then
                AddToLog("...mdrFilteredRows: " & mdrFilteredRows.Count)
                mdrFilteredRows = Nothing
            End If

        Catch ex As Exception
            ' As in the constructor, a failure goes only to the log, not to StrError.
            AddToLog("***" + ex.Message)
        End Try
    End Sub

#End Region

#Region " Sort "
    ''' <summary>
    ''' Its text is appended unquoted to the ORDER BY of every loader. VB names are
    ''' case-insensitive, so the loaders' mstrSortBy refers to this property. The default sorts by
    ''' ClsNum.
    ''' </summary>
    Private Property MstrSortBy As String = "ClsNum"

    ''' <summary>
    ''' A new value affects only later loads; tables already filled keep their order. In
    ''' LoadSalesClassesByCat the value must also resolve against the joined items and Classes
    ''' tables.
    ''' </summary>
    Public Property StrSortBy() As String
        Get
            Return Me.MstrSortBy
        End Get
        Set(value As String)
            MstrSortBy = value
        End Set
    End Property
#End Region

#Region " Load Classes "
    ''' <summary>
    ''' Runs InternalLoadClasses only when the category table has neither rows nor columns. For
    ''' example, a new instance has 0 rows and 0 columns, so it builds. After that the table has 6
    ''' columns, and after LoadCategories it has 3, so later calls return True without doing
    ''' anything.
    ''' </summary>
    Public Function LoadClasses() As Boolean
        Try

            If mdtCategories.Rows.Count = 0 AndAlso mdtCategories.Columns.Count = 0 Then
                If Not InternalLoadClasses() Then
                    ' Rethrowing sends the message to the Catch below, which writes the same text
                    ' back into mstrError and returns False.
                    Throw New Exception(mstrError)
                End If
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Adds six named columns (indices 0 to 5) to five tables, taken from strCatDTColumn,
    ''' strSCDTColumn, strPCDTColumn, strBrandDTColumn and strPHDTColumn; mdtProductHeadings2 gets
    ''' none. Each table has its own Try, so one failure does not stop the rest; blnOk turns False
    ''' and mstrError keeps only the last message. A partial failure still leaves columns behind, so
    ''' LoadClasses will not try again.
    ''' </summary>
    Private Function InternalLoadClasses() As Boolean
        Dim blnOk As Boolean = True
        Try
            For K As Integer = 0 To 5
                mdtCategories.Columns.Add(strCatDTColumn(K))
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadClasses - problem with cat columns. " + ex.Message
            blnOk = False
        End Try

        Try
            For L As Integer = 0 To 5
                mdtSalesClasses.Columns.Add(strSCDTColumn(L))
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadClasses - problem with sc columns. " + ex.Message
            blnOk = False
        End Try

        Try
            For M As Integer = 0 To 5
                mdtProductClasses.Columns.Add(strPCDTColumn(M))
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadClasses - problem with pc columns. " + ex.Message
            blnOk = False
        End Try

        Try
            For N As Integer = 0 To 5
                mdtBrands.Columns.Add(strBrandDTColumn(N))
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadClasses - problem with brand columns. " + ex.Message
            blnOk = False
        End Try

        Try
            For O As Integer = 0 To 5
                mdtProductHeadings.Columns.Add(strPHDTColumn(O))
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadClasses - problem with ph columns. " + ex.Message
            blnOk = False
        End Try
        Return blnOk
    End Function

#End Region

#Region " Category "
    ''' <summary>
    ''' The getter recreates an empty table only when the field is Nothing. The setter accepts any
    ''' table, including Nothing, and the next LoadCategories replaces whatever was set.
    ''' </summary>
    Public Property DtCategories() As DataTable
        Get
            If mdtCategories Is Nothing Then
                mdtCategories = New DataTable
            End If

            Return mdtCategories
        End Get
        Set(ByVal value As DataTable)
            mdtCategories = value
        End Set
    End Property

    ''' <summary>
    ''' When BlnCALRODORClasses is off, this returns 0 and never touches the database. Otherwise
    ''' an empty table triggers a load. A query that returns no rows is therefore run again on
    ''' every read. If the table was set to Nothing, the error is caught: StrError is set and 0
    ''' is returned.
    ''' </summary>
    Public ReadOnly Property IntCategoryCount() As Integer
        Get
            Try
                If ObjSettings.BlnCALRODORClasses Then
                    If mdtCategories.Rows.Count = 0 Then
                        LoadCategories()
                    End If
                    Return mdtCategories.Rows.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Swaps in a new empty DataTable instead of clearing the old one, so a table already held by a
    ''' caller keeps its rows and columns. The new table has no columns until LoadCategoryColumns
    ''' runs.
    ''' </summary>
    Private Function ResetCategoryDT() As Boolean
        Try
            If mdtCategories IsNot Nothing Then
                mdtCategories = Nothing
            End If
            mdtCategories = New DataTable

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits the comma list and adds one column per name in list order, so column index N matches
    ''' name N. Columns added by name alone are typed as String. A duplicate name throws; the error
    ''' is logged and False is returned, but LoadCategories does not check this result.
    ''' </summary>
    Private Function LoadCategoryColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim colList() As String = pstrColumns.Split(","c)
            For K As Integer = 0 To colList.Length - 1
                mdtCategories.Columns.Add(colList(K))
            Next

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: reset the table, run the query, add columns, then copy each
    ''' reader row. The row copy relies on the column order set up by LoadCategoryColumns.
    ''' </summary>
    Public Function LoadCategories() As Boolean
        Try
            ResetCategoryDT()

            ' Each call opens its own connection, and the Using block closes it even when an
            ' exception leaves early.
            Using cnCategories As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnCategories.Open()
                Dim cmdClasses As SQLiteCommand = cnCategories.CreateCommand
                Dim strColumns As String = "ClsNum,ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                ' Display joins number and name with a colon; for example, ClsNum 12 and ClsName
                ' Tools give "12:Tools". Only rows with ClassType 'IC' are read.
                Dim strSQL As String = "Select " + strColumns + ", ( ClsNum || ':' || ClsName) as Display from Classes Where ClassType = 'IC' order by " + mstrSortBy
                cmdClasses.CommandText = strSQL

                ' The query runs before any columns exist. If it fails, the Catch leaves
                ' mdtCategories as the new table with no columns, so IntCategoryCount sees 0 rows
                ' and tries again on its next read.
                Dim drClasses As SQLiteDataReader = cmdClasses.ExecuteReader

                LoadCategoryColumns(strColumnsDT)

                While drClasses.Read

                    Dim drNewRow As DataRow = mdtCategories.NewRow
                    ' Each reader value is fetched by name from the same list that built the
                    ' columns, so row position N and name N agree. With three names, N runs from 0
                    ' to 2. The list is split again on every pass.
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drClasses(strColumnsDT.Split(","c)(N))
                    Next
                    mdtCategories.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtCategories.Rows.Count)

                cmdClasses.Dispose()
                cmdClasses = Nothing
            End Using

            ' True means the query ran, not that any rows came back; a type with no classes leaves
            ' an empty table.
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCategories " + mstrError)
            Return False
        End Try
    End Function
#End Region

#Region " Sales Class "
    ''' <summary>
    ''' Shared by LoadSalesClasses and LoadSalesClassesByCat, so whichever of them ran last decides
    ''' what this table holds.
    ''' </summary>
    Public Property DtSalesClasses() As DataTable
        Get
            If mdtSalesClasses Is Nothing Then
                mdtSalesClasses = New DataTable
            End If

            Return mdtSalesClasses
        End Get
        Set(ByVal value As DataTable)
            mdtSalesClasses = value
        End Set
    End Property

    ''' <summary>
    ''' Same on-demand rule as IntCategoryCount, for 'SC'. After a filtered load by category, this
    ''' returns the filtered count. A full reload happens only if that filtered load found no rows.
    ''' </summary>
    Public ReadOnly Property IntSalesClassCount() As Integer
        Get
            Try
                If ObjSettings.BlnCALRODORClasses Then
                    If mdtSalesClasses.Rows.Count = 0 Then
                        LoadSalesClasses()
                    End If
                    Return mdtSalesClasses.Rows.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    Private Function ResetSalesClassesDT() As Boolean
        Try
            If mdtSalesClasses IsNot Nothing Then
                mdtSalesClasses = Nothing
            End If
            mdtSalesClasses = New DataTable

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private Function LoadSalesClassesColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim colList() As String = pstrColumns.Split(","c)
            For K As Integer = 0 To colList.Length - 1
                mdtSalesClasses.Columns.Add(colList(K))
            Next

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as LoadCategories, with ClassType 'SC'. It replaces any result of
    ''' LoadSalesClassesByCat.
    ''' </summary>
    Public Function LoadSalesClasses() As Boolean
        Try
            ResetSalesClassesDT()

            Using cnSalesClasses As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnSalesClasses.Open()
                Dim cmdSalesClasses As SQLiteCommand = cnSalesClasses.CreateCommand
                Dim strColumns As String = "ClsNum,ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                Dim strSQL As String = "Select " + strColumns + ", ( ClsNum || ':' || ClsName) as Display from Classes Where ClassType = 'SC' order by " + mstrSortBy
                cmdSalesClasses.CommandText = strSQL

                Dim drSalesClasses As SQLiteDataReader = cmdSalesClasses.ExecuteReader

                LoadSalesClassesColumns(strColumnsDT)

                While drSalesClasses.Read

                    Dim drNewRow As DataRow = mdtSalesClasses.NewRow
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drSalesClasses(strColumnsDT.Split(","c)(N))
                    Next
                    mdtSalesClasses.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtSalesClasses.Rows.Count)

                cmdSalesClasses.Dispose()
                cmdSalesClasses = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadSalesClasses " + mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads only the sales classes used by at least one items row whose catnum equals pstrCatNum,
    ''' joining items to Classes through SCNum. Distinct keeps one row per class even when many
    ''' items share it; for example, items with SCNum 7, 7 and 9 give two rows. A Nothing category
    ''' is bound as an empty string.
    ''' </summary>
    Public Function LoadSalesClassesByCat(ByVal pstrCatNum As String) As Boolean
        Try
            ResetSalesClassesDT()

            Using cnSalesClasses As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnSalesClasses.Open()
                Dim cmdSalesClasses As SQLiteCommand = cnSalesClasses.CreateCommand
                Dim strColumns As String = "c.ClsNum,C.ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                ' The row copy reads "ClsNum" and "ClsName" by name, so it relies on the reader
                ' reporting the selected c.ClsNum and C.ClsName without their table prefix.
                Dim strSQL As String = "Select Distinct " + strColumns + ", ( c.ClsNum || ':' || C.ClsName) as Display from items I Join Classes C on (c.ClassType = 'SC' and c.ClsNum = I.SCNum) Where I.catnum = @CatNum order by " + mstrSortBy
                cmdSalesClasses.CommandText = strSQL
                ' The category is bound as a parameter rather than placed in the SQL text.
                cmdSalesClasses.Parameters.AddWithValue("@CatNum", If(pstrCatNum, ""))

                Dim drSalesClasses As SQLiteDataReader = cmdSalesClasses.ExecuteReader

                LoadSalesClassesColumns(strColumnsDT)

                While drSalesClasses.Read

                    Dim drNewRow As DataRow = mdtSalesClasses.NewRow
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drSalesClasses(strColumnsDT.Split(","c)(N))
                    Next
                    mdtSalesClasses.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtSalesClasses.Rows.Count)
                Dim cnt As Integer = mdtSalesClasses.Rows.Count

                cmdSalesClasses.Dispose()
                cmdSalesClasses = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadSalesClasses " + mstrError)
            Return False
        End Try
    End Function
#End Region

#Region " Product Classes "
    ''' <summary>
    ''' The getter recreates an empty table only when the field is Nothing; LoadProductClasses
    ''' replaces whatever was set here.
    ''' </summary>
    Public Property DtProductClasses() As DataTable
        Get
            If mdtProductClasses Is Nothing Then
                mdtProductClasses = New DataTable
            End If

            Return Me.mdtProductClasses
        End Get
        Set(ByVal value As DataTable)
            mdtProductClasses = value
        End Set
    End Property

    ''' <summary>
    ''' Same on-demand rule as IntCategoryCount, for 'PC'. If the load fails, its message is already
    ''' in StrError and this returns 0 from the fresh empty table.
    ''' </summary>
    Public ReadOnly Property IntProductClassCount() As Integer
        Get
            Try
                If ObjSettings.BlnCALRODORClasses Then
                    If mdtProductClasses.Rows.Count = 0 Then
                        LoadProductClasses()
                    End If
                    Return mdtProductClasses.Rows.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    Private Function ResetProductClassesDT() As Boolean
        Try
            If mdtProductClasses IsNot Nothing Then
                mdtProductClasses = Nothing
            End If
            mdtProductClasses = New DataTable

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private Function LoadProductClassesColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim colList() As String = pstrColumns.Split(","c)
            For K As Integer = 0 To colList.Length - 1
                mdtProductClasses.Columns.Add(colList(K))
            Next

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as LoadCategories, with ClassType 'PC'.
    ''' </summary>
    Public Function LoadProductClasses() As Boolean
        Try
            ResetProductClassesDT()

            Using cnProductClasses As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnProductClasses.Open()
                Dim cmdProductClasses As SQLiteCommand = cnProductClasses.CreateCommand
                Dim strColumns As String = "ClsNum,ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                Dim strSQL As String = "Select " + strColumns + ", ( ClsNum || ':' || ClsName) as Display from Classes Where ClassType = 'PC' order by " + mstrSortBy
                cmdProductClasses.CommandText = strSQL

                Dim drProductClasses As SQLiteDataReader = cmdProductClasses.ExecuteReader

                LoadProductClassesColumns(strColumnsDT)

                While drProductClasses.Read

                    Dim drNewRow As DataRow = mdtProductClasses.NewRow
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drProductClasses(strColumnsDT.Split(","c)(N))
                    Next
                    mdtProductClasses.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtProductClasses.Rows.Count)

                cmdProductClasses.Dispose()
                cmdProductClasses = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadProductClasses " + mstrError)
            Return False
        End Try
    End Function
#End Region

#Region " Brands "
    ''' <summary>
    ''' The getter recreates an empty table only when the field is Nothing; LoadBrands replaces
    ''' whatever was set here.
    ''' </summary>
    Public Property DtBrands() As DataTable
        Get
            If mdtBrands Is Nothing Then
                mdtBrands = New DataTable
            End If

            Return mdtBrands
        End Get
        Set(ByVal value As DataTable)
            mdtBrands = value
        End Set
    End Property

    ''' <summary>
    ''' Same on-demand rule as IntCategoryCount, for 'BR'. If the table was set to Nothing, the
    ''' error is caught and 0 is returned.
    ''' </summary>
    Public ReadOnly Property IntBrandCount() As Integer
        Get
            Try
                If ObjSettings.BlnCALRODORClasses Then
                    If mdtBrands.Rows.Count = 0 Then
                        LoadBrands()
                    End If
                    Return mdtBrands.Rows.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    Private Function ResetBrandsDT() As Boolean
        Try
            If mdtBrands IsNot Nothing Then
                mdtBrands = Nothing
            End If
            mdtBrands = New DataTable

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private Function LoadBrandsColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim colList() As String = pstrColumns.Split(","c)
            For K As Integer = 0 To colList.Length - 1
                mdtBrands.Columns.Add(colList(K))
            Next

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as LoadCategories, with ClassType 'BR'.
    ''' </summary>
    Public Function LoadBrands() As Boolean
        Try
            ResetBrandsDT()

            Using cnBrands As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnBrands.Open()
                Dim cmdBrands As SQLiteCommand = cnBrands.CreateCommand
                Dim strColumns As String = "ClsNum,ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                Dim strSQL As String = "Select " + strColumns + ", ( ClsNum || ':' || ClsName) as Display from Classes Where ClassType = 'BR' order by " + mstrSortBy
                cmdBrands.CommandText = strSQL

                Dim drBrands As SQLiteDataReader = cmdBrands.ExecuteReader

                LoadBrandsColumns(strColumnsDT)

                While drBrands.Read

                    Dim drNewRow As DataRow = mdtBrands.NewRow
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drBrands(strColumnsDT.Split(","c)(N))
                    Next
                    mdtBrands.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtBrands.Rows.Count)

                cmdBrands.Dispose()
                cmdBrands = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadBrands " + mstrError)
            Return False
        End Try
    End Function
#End Region

#Region " Product Headings "
    ''' <summary>
    ''' Gets six columns from InternalLoadClasses, but LoadProductHeadings replaces them with the
    ''' three query columns.
    ''' </summary>
    Public Property DtProductHeadings() As DataTable
        Get
            If mdtProductHeadings Is Nothing Then
                mdtProductHeadings = New DataTable
            End If

            Return Me.mdtProductHeadings
        End Get
        Set(ByVal value As DataTable)
            mdtProductHeadings = value
        End Set
    End Property

    ''' <summary>
    ''' Same on-demand rule as IntCategoryCount, for 'IH'.
    ''' </summary>
    Public ReadOnly Property IntProductHeadingCount() As Integer
        Get
            Try
                If ObjSettings.BlnCALRODORClasses Then
                    If mdtProductHeadings.Rows.Count = 0 Then
                        LoadProductHeadings()
                    End If
                    Return mdtProductHeadings.Rows.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    Private Function ResetProductHeadingsDT() As Boolean
        Try
            If mdtProductHeadings IsNot Nothing Then
                mdtProductHeadings = Nothing
            End If
            mdtProductHeadings = New DataTable

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private Function LoadProductHeadingsColumns(ByVal pstrColumns As String) As Boolean
        Try
            Dim colList() As String = pstrColumns.Split(","c)
            For K As Integer = 0 To colList.Length - 1
                mdtProductHeadings.Columns.Add(colList(K))
            Next

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as LoadCategories, with ClassType 'IH'; Display is number first.
    ''' </summary>
    Public Function LoadProductHeadings() As Boolean
        Try
            ResetProductHeadingsDT()

            Using cnProductHeadings As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnProductHeadings.Open()
                Dim cmdProductHeadings As SQLiteCommand = cnProductHeadings.CreateCommand
                Dim strColumns As String = "ClsNum,ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                Dim strSQL As String = "Select " + strColumns + ", ( ClsNum || ':' || ClsName) as Display from Classes Where ClassType = 'IH' order by " + mstrSortBy
                cmdProductHeadings.CommandText = strSQL

                Dim drProductHeadings As SQLiteDataReader = cmdProductHeadings.ExecuteReader

                LoadProductHeadingsColumns(strColumnsDT)

                While drProductHeadings.Read

                    Dim drNewRow As DataRow = mdtProductHeadings.NewRow
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drProductHeadings(strColumnsDT.Split(","c)(N))
                    Next
                    mdtProductHeadings.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtProductHeadings.Rows.Count)

                cmdProductHeadings.Dispose()
                cmdProductHeadings = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadProductHeadings " + mstrError)
            Return False
        End Try
    End Function
#End Region

#Region " Product Headings 2"
    ''' <summary>
    ''' InternalLoadClasses does not touch this table, so it stays without columns until
    ''' LoadProductHeadings2 runs.
    ''' </summary>
    Public Property DtProductHeadings2() As DataTable
        Get
            If mdtProductHeadings2 Is Nothing Then
                mdtProductHeadings2 = New DataTable
            End If

            Return Me.mdtProductHeadings2
        End Get
        Set(ByVal value As DataTable)
            mdtProductHeadings2 = value
        End Set
    End Property

    ''' <summary>
    ''' Same on-demand rule. It reads the same 'IH' rows as IntProductHeadingCount, so both return
    ''' the same count when loaded from the same data.
    ''' </summary>
    Public ReadOnly Property IntProductHeading2Count() As Integer
        Get
            Try
                If ObjSettings.BlnCALRODORClasses Then
                    If mdtProductHeadings2.Rows.Count = 0 Then
                        LoadProductHeadings2()
                    End If
                    Return mdtProductHeadings2.Rows.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    Private Function ResetProductHeadings2DT() As Boolean
        Try
            If mdtProductHeadings2 IsNot Nothing Then
                mdtProductHeadings2 = Nothing
            End If
            mdtProductHeadings2 = New DataTable

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private Function LoadProductHeadings2Columns(ByVal pstrColumns As String) As Boolean
        Try
            Dim colList() As String = pstrColumns.Split(","c)
            For K As Integer = 0 To colList.Length - 1
                mdtProductHeadings2.Columns.Add(colList(K))
            Next

            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the same 'IH' rows as LoadProductHeadings and differs only in how Display is built.
    ''' Row order still follows StrSortBy, not the new Display text.
    ''' </summary>
    Public Function LoadProductHeadings2() As Boolean
        Try
            ResetProductHeadings2DT()

            Using cnProductHeadings2 As New SQLiteConnection(ObjSettings.objDatabase.StrConn)
                cnProductHeadings2.Open()
                Dim cmdProductHeadings2 As SQLiteCommand = cnProductHeadings2.CreateCommand
                Dim strColumns As String = "ClsNum,ClsName"
                Dim strColumnsDT As String = "ClsNum,ClsName,Display"
                ' The name comes first here; for example, ClsNum 12 and ClsName Tools give
                ' "Tools:12" instead of "12:Tools".
                Dim strSQL As String = "Select " + strColumns + ", (ClsName || ':' || ClsNum) as Display from Classes Where ClassType = 'IH' order by " + mstrSortBy
                cmdProductHeadings2.CommandText = strSQL

                Dim drProductHeadings2 As SQLiteDataReader = cmdProductHeadings2.ExecuteReader

                LoadProductHeadings2Columns(strColumnsDT)

                While drProductHeadings2.Read

                    Dim drNewRow As DataRow = mdtProductHeadings2.NewRow
                    For N As Integer = 0 To strColumnsDT.Split(","c).Length - 1
                        drNewRow(N) = drProductHeadings2(strColumnsDT.Split(","c)(N))
                    Next
                    mdtProductHeadings2.Rows.Add(drNewRow)
                End While

                AddToLog(" Loaded: " & mdtProductHeadings2.Rows.Count)

                cmdProductHeadings2.Dispose()
                cmdProductHeadings2 = Nothing
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadProductHeadings2 " + mstrError)
            Return False
        End Try
    End Function
#End Region

End Class
