' Loads hot lists, hot list items and voids from comma-delimited files into SQLite tables,
' rebuilds those tables on demand, and keeps order and file data in DataTables. Each loader pairs
' a public wrapper with a private worker. The worker parses rows with TextFieldParser, skips short
' rows and the header row, inserts each row through parameters, and counts good and rejected rows
' in class fields that the Int properties expose. The Clear methods drop and recreate a table, so
' they run before a load, and the Count methods replace the line count with the table's row total.
' Errors go into mstrError and AddToLog instead of being raised, so callers must check the Boolean
' result.
Imports System.Data.SQLite

Partial Public Class ClsSQLDatabase


    ''' <summary>
    ''' Holds the number of rows the last hot list file load inserted, or the table total once
    ''' LoadHotListCountFromDB has run, because both write the same field.
    ''' </summary>
    Public ReadOnly Property IntHotListLines As Integer
        Get
            Try
                Return mintHotListLines


            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Holds the number of hot list rows the last load rejected; the matching text of rejected rows
    ''' builds up in mstrProblemHotListLines.
    ''' </summary>
    Public ReadOnly Property IntProblemHotListLines As Integer
        Get
            Try
                Return mintProblemHotListLines

            Catch ex As Exception
                mstrError = ex.Message
                mintProblemHotListLines = 0
                Return mintProblemHotListLines
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the two hot list tables as empty tables. Each drop and create has its own Try, so a
    ''' missing table, such as on the first run, is logged and skipped. The method returns True
    ''' whenever the connection opens, even if every statement failed.
    ''' </summary>
    Public Function ClearHotList() As Boolean
        Try
            Dim objDB As SQLiteConnection
            Dim objCMD As SQLiteCommand
            Dim strSQL As String

            objDB = New SQLiteConnection(StrConn)
            Using objDB

                objDB.Open()
                objCMD = objDB.CreateCommand


                ' SQLite table names ignore case, so HotLists here and HOTLISTS below name the
                ' same table.
                strSQL = "DROP TABLE HotLists "
                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(" *** : Could not drop table hotlists. " & mstrError)
                End Try

                strSQL = "DROP TABLE HotListItems "
                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(" *** : Could not drop table HotListItems. " & mstrError)
                End Try


                ' Both ID columns are varchar(6), which is the width the IDs read from the list
                ' file and from HL file names are expected to fit.
                strSQL = "CREATE TABLE HOTLISTS (ID varchar(6) NOT NULL , HotList varchar(50) NOT NULL)"

                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()

                Catch ex As Exception

                    mstrError = ex.Message
                    AddToLog(" *** : Could not create table hotlists. " & mstrError)
                End Try
                strSQL = "CREATE TABLE HOTLISTITEMS (ID varchar(6) NOT NULL, Whse varchar(6) NOT NULL, CatNo varchar(6) NULL, SCNO varchar(6) NULL, PCNO varchar(6) NULL, Brand varchar(15) NULL, PHNO varchar(6) NULL, ItemNo varchar(6) NOT NULL, Item varchar(35) NOT NULL )"

                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()

                Catch ex As Exception

                    mstrError = ex.Message
                    AddToLog(" *** : Could not create table HOTLISTITEMS. " & mstrError)
                End Try
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : ClearHotlist " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs count(*) on HotLists and stores the result in mintHotListLines. This overwrites the
    ''' count left by a file load with the table's full row total.
    ''' </summary>
    Public Function LoadHotListCountFromDB() As Boolean
        Try
            Dim objDB As SQLiteConnection
            Dim objCMD As SQLiteCommand
            Dim objData As SQLiteDataReader
            Dim strSQL As String
            objDB = New SQLiteConnection(StrConn)
            Using objDB

                objDB.Open()
                objCMD = objDB.CreateCommand
                strSQL = "SELECT count(*) FROM HotLists "
                objCMD.CommandText = strSQL
                objData = objCMD.ExecuteReader
                ' An aggregate count(*) with no GROUP BY always returns exactly one row, so one
                ' Read is enough before Item(0). A missing table makes ExecuteReader throw, and
                ' the method then returns False.
                objData.Read()

                mintHotListLines = objData.Item(0)
                AddToLog(" Hot Lists Loaded: " & mintHotListLines)
                objCMD.Dispose()
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHotListCountFromDB " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the hot list header file first, then every HL*.CSV item file in the office path. If
    ''' the header load returns False, the function value is already False and no item file is read.
    ''' </summary>
    Public Function LoadHotListFromFile(ByVal pstrPathFile As String) As Boolean
        Dim strError As String = ""
        Dim objFile As System.IO.FileInfo

        Try
            LoadHotListFromFile = InternalLoadHotListFromFile(pstrPathFile)
            ' Assigning to the function name sets the return value, so this exit returns the False
            ' from the header load and the loop below leaves the item files on disk.
            If LoadHotListFromFile = False Then Exit Function

            Dim objDirInfo As New IO.DirectoryInfo(ObjSettings.StrCALRODOROfficePath)
            ' GetFiles returns the matches in no set order, and each item file resets the item
            ' counters. After the loop, mintHotListItemLines therefore describes only the last
            ' file processed.
            For Each objFile In objDirInfo.GetFiles("HL*.CSV")
                If InternalLoadHotListItemsFromFile(objFile.FullName) = True Then
                    strError &= "Loaded: " & objFile.Name & vbCrLf
                    ' The item loader returns True whenever it reaches the end of the file, so
                    ' rejected rows do not stop the deletion. A file is kept only when it fails to
                    ' open or the database reports that it is not open.
                    IO.File.Delete(objFile.FullName)
                Else
                    strError &= " ***:   " & objFile.Name & vbCrLf
                End If
            Next

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHotListFromFile " & mstrError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Inserts one HotLists row for each CSV line, using field 0 as ID and field 1 as the list
    ''' name. It opens a new connection for each row and has no transaction, so rows inserted before
    ''' a failure stay in the table.
    ''' </summary>
    Private Function InternalLoadHotListFromFile(ByVal pstrPathFile As String) As Boolean

        Dim objCMD As SQLiteCommand
        Dim strFields() As String
        Try

            Dim objFile As New FileIO.TextFieldParser(pstrPathFile)


            Dim strSQL As String
            Dim strHOTLIST As String = ""
            Dim strItem As String = ""

            strSQL = "INSERT INTO HotLists (ID, HotList) VALUES (@ID, @HL); "
            strHOTLIST = strSQL

            objFile.TextFieldType = FileIO.FieldType.Delimited
            objFile.SetDelimiters(",")
            ' Resets the counters and the problem text at the start of each call, so they describe
            ' this file only.
            mstrProblemHotListLines = ""
            mintHotListLines = 0
            mintProblemHotListLines = 0


            Do While Not objFile.EndOfData
                Try
                    strFields = objFile.ReadFields
                    ' Lines with fewer than two fields are skipped without being counted. Extra
                    ' fields beyond the second are ignored.
                    If strFields.Length < 2 Then
                        Continue Do
                    End If
                    ' Skips the header line, which is recognised by the exact, case-sensitive text
                    ' ID in its first field.
                    If strFields(0) = "ID" Then Continue Do
                    Try
                        If strFields Is Nothing = False Then
                            strSQL = strHOTLIST

                            strItem = strFields(1).Trim
                            ' Removes apostrophes and commas from the name. For example, the
                            ' quoted field "Joe's, Best" is stored as Joes Best.
                            strItem = strItem.Replace("'", "")
                            strItem = strItem.Replace(",", "")

                            Try

                                Using objDB As SQLiteConnection = New SQLiteConnection(StrConn)

                                    objDB.Open()
                                    objCMD = objDB.CreateCommand
                                    objCMD.CommandText = strSQL
                                    objCMD.Parameters.AddWithValue("@ID", strFields(0))
                                    objCMD.Parameters.AddWithValue("@HL", strItem)
                                    objCMD.ExecuteNonQuery()
                                    mintHotListLines += 1

                                    objCMD.Dispose()
                                End Using

                            Catch ex As Exception
                                mstrError = ex.Message
                                ' This exact message is rethrown, so the outer Catch ends the
                                ' whole file and returns False. Any other insert error, such as a
                                ' constraint failure, only adds the line to the problem count and
                                ' text, and the loop goes on.
                                If mstrError = "Database is not open" Then
                                    InternalLoadHotListFromFile = False
                                    Throw New Exception(mstrError)
                                End If
                                mintProblemHotListLines += 1
                                mstrProblemHotListLines &= "*** " & strFields(0).ToString & "-" & strFields(1).ToString & " " & vbCrLf
                            End Try
                        End If

                    Catch ex As Exception
                        mintProblemHotListLines += 1
                        mstrProblemHotListLines &= "*** " & strFields(0).ToString & "-" & strFields(1).ToString & " " & vbCrLf

                    End Try
                Catch ex As Exception
                    ' A line the parser cannot read, such as one with bad quoting, is recorded
                    ' only in mstrError and is not counted as a problem line.
                    mstrError = ex.Message
                End Try
            Loop

            ' After a thrown failure the parser is not disposed here, so the file can stay locked.
            ' The function then returns the False assigned in the Catch below.
            objFile.Dispose()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            InternalLoadHotListFromFile = False
            AddToLog("*** " & mstrError)
        End Try

    End Function

    ''' <summary>
    ''' Inserts HotListItems rows from one HL file. The file name supplies the ID shared by every
    ''' row, and CSV fields 0 to 7 supply warehouse, catalog, subclass, product class, brand, PH
    ''' number, item number and item name.
    ''' </summary>
    Private Function InternalLoadHotListItemsFromFile(ByVal pstrPathFile As String) As Boolean

        Dim objCMD As SQLiteCommand
        Dim strFields() As String
        Try

            Dim objFile As New FileIO.TextFieldParser(pstrPathFile)


            Dim strSQL As String
            Dim strHOTLIST As String = ""
            Dim strID As String = ""
            Dim strItem As String = ""

            ' Gets the list ID from the file name by removing the office path, then the separator
            ' followed by HL, then .CSV. Where gstrPathSep is a backslash, the path
            ' C:\Office\HL0042.CSV gives C:\Office removed, then \HL removed, then .CSV removed,
            ' which leaves 0042. Replace is case-sensitive, so only an upper-case HL prefix and
            ' .CSV suffix are removed.
            strID = pstrPathFile.Replace(ObjSettings.StrCALRODOROfficePath, "")
            strID = strID.Replace(gstrPathSep & "HL", "")
            strID = strID.Replace(".CSV", "")

            strSQL = "INSERT INTO HotListItems (ID, Whse, CatNo, SCNo, PCNo, Brand, PHNo, ItemNo, Item) VALUES (@ID,@W,@Cat,@SC,@PC,@B,@PH,@IN,@IM); "
            strHOTLIST = strSQL

            objFile.TextFieldType = FileIO.FieldType.Delimited
            objFile.SetDelimiters(",")
            mstrProblemHotListItemLines = ""
            mintHotListItemLines = 0
            mintProblemHotListItemLines = 0


            Do While Not objFile.EndOfData
                Try
                    strFields = objFile.ReadFields
                    ' Rows need at least eight fields because index 7 holds the item name. A
                    ' shorter row is skipped without being counted.
                    If strFields.Length < 8 Then
                        Continue Do
                    End If
                    ' Skips the header line, which is recognised by WHSE in its first field.
                    If strFields(0) = "WHSE" Then Continue Do
                    Try
                        If strFields Is Nothing = False Then
                            strSQL = strHOTLIST

                            ' Only apostrophes are removed from the item name here. Commas inside
                            ' quoted fields are kept, unlike in the hot list loader.
                            strItem = strFields(7).Trim
                            strItem = strItem.Replace("'", "")

                            Try

                                Using objDB As SQLiteConnection = New SQLiteConnection(StrConn)

                                    objDB.Open()
                                    objCMD = objDB.CreateCommand
                                    objCMD.CommandText = strSQL
                                    objCMD.Parameters.AddWithValue("@ID", strID)
                                    objCMD.Parameters.AddWithValue("@W", strFields(0))
                                    objCMD.Parameters.AddWithValue("@Cat", strFields(1))
                                    objCMD.Parameters.AddWithValue("@SC", strFields(2))
                                    objCMD.Parameters.AddWithValue("@PC", strFields(3))
                                    objCMD.Parameters.AddWithValue("@B", strFields(4))
                                    objCMD.Parameters.AddWithValue("@PH", strFields(5))
                                    objCMD.Parameters.AddWithValue("@IN", strFields(6))
                                    objCMD.Parameters.AddWithValue("@IM", strItem)
                                    objCMD.ExecuteNonQuery()
                                    mintHotListItemLines += 1

                                    objCMD.Dispose()
                                End Using

                            Catch ex As Exception
                                mstrError = ex.Message
                                ' As in the hot list loader, only this exact message aborts the
                                ' file. Other insert errors are counted with the warehouse and
                                ' item name in the problem text.
                                If mstrError = "Database is not open" Then
                                    InternalLoadHotListItemsFromFile = False
                                    Throw New Exception(mstrError)
                                End If
                                mintProblemHotListItemLines += 1
                                mstrProblemHotListItemLines &= "*** " & strFields(0).ToString & "-" & strFields(7).ToString & " " & vbCrLf
                            End Try
                        End If

                    Catch ex As Exception
                        mintProblemHotListItemLines += 1
                        mstrProblemHotListItemLines &= "*** " & strFields(0).ToString & "-" & strFields(7).ToString & " " & vbCrLf

                    End Try
                Catch ex As Exception
                    mstrError = ex.Message
                End Try
            Loop

            objFile.Dispose()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            InternalLoadHotListItemsFromFile = False
            AddToLog("*** " & mstrError)
        End Try

    End Function
    ''' <summary>
    ''' Holds the number of void rows the last file load inserted, or the Voids table total after
    ''' LoadVoidsCountFromDB, because both write this field.
    ''' </summary>
    Public ReadOnly Property IntVoidsLines As Integer
        Get
            Try
                Return mintVoidsLines

            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Holds the number of void rows the last load rejected, with their MFG and program name in
    ''' mstrProblemVoidsLines.
    ''' </summary>
    Public ReadOnly Property IntProblemVoidsLines As Integer
        Get
            Try
                Return mintProblemVoidsLines

            Catch ex As Exception
                mstrError = ex.Message
                mintProblemVoidsLines = 0
                Return mintProblemVoidsLines
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Drops and recreates the Voids table with 15 NOT NULL text columns, leaving it empty before
    ''' LoadVoidsFromFile. Failures of each statement are logged and ignored, and the method returns
    ''' True whenever the connection opens.
    ''' </summary>
    Public Function ClearVoids() As Boolean
        Try
            Dim objDB As SQLiteConnection
            Dim objCMD As SQLiteCommand
            Dim strSQL As String
            objDB = New SQLiteConnection(StrConn)
            Using objDB

                objDB.Open()
                objCMD = objDB.CreateCommand
                strSQL = "DROP TABLE Voids "
                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(" *** : Could not drop table voids. " & mstrError)
                End Try

                ' Every column is NOT NULL, but empty CSV fields arrive as empty strings rather
                ' than nulls, so they still insert.
                strSQL = "CREATE TABLE Voids (MFG varchar(40) NOT NULL, ProgramName varchar(60) NOT NULL, ProgramNum varchar(10) NOT NULL, Qualification varchar(60) NOT NULL, Product varchar(40) NOT NULL, UPC varchar(15) NOT NULL, SKU varchar(6) NOT NULL, ChainID varchar(6) NOT NULL, StoreID varchar(6) NOT NULL, StoreName varchar(40) NOT NULL, Address varchar(40) NOT NULL, City varchar(20) NOT NULL, State varchar(2) NOT NULL, Zip varchar(12) NOT NULL, Rep varchar(30) NOT NULL)"

                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()

                Catch ex As Exception

                    mstrError = ex.Message
                    AddToLog(" *** : Could not create table voids. " & mstrError)
                End Try
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : ClearHotlist " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces mintVoidsLines with the row count of Voids. One Read is enough because count(*)
    ''' returns a single row.
    ''' </summary>
    Public Function LoadVoidsCountFromDB() As Boolean
        Try
            Dim objDB As SQLiteConnection
            Dim objCMD As SQLiteCommand
            Dim objData As SQLiteDataReader
            Dim strSQL As String
            objDB = New SQLiteConnection(StrConn)
            Using objDB

                objDB.Open()
                objCMD = objDB.CreateCommand
                strSQL = "SELECT count(*) FROM Voids "
                objCMD.CommandText = strSQL
                objData = objCMD.ExecuteReader
                objData.Read()

                mintVoidsLines = objData.Item(0)
                AddToLog(" Voids Loaded: " & mintVoidsLines)
                objCMD.Dispose()
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadVoidsCountFromDB " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Wraps the void loader so that an exception escaping it is logged under this method's name
    ''' and returns False.
    ''' </summary>
    Public Function LoadVoidsFromFile(ByVal pstrPathFile As String) As Boolean

        Try
            LoadVoidsFromFile = InternalLoadVoidsFromFile(pstrPathFile)

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadVoidsFromFile " & mstrError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Unlike the hot list loaders, this uses one connection and one transaction for the whole file
    ''' and reuses one command. It clears the parameters before each row and commits once after the
    ''' loop, so per-row failures still let the other rows commit.
    ''' </summary>
    Private Function InternalLoadVoidsFromFile(ByVal pstrPathFile As String) As Boolean

        Dim objCMD As SQLiteCommand
        Dim strFields() As String
        Try

            Using objFile As New FileIO.TextFieldParser(pstrPathFile)


            Dim strSQL As String
            Dim strVoids As String = ""
            Dim intSKU As Integer = 0

            Using objDB As SQLiteConnection = New SQLiteConnection(StrConn)
                objDB.Open()

                objCMD = objDB.CreateCommand

                ' The command was created before the transaction began, but SQLite keeps one
                ' transaction per connection, so its inserts run inside it.
                Dim tsSQL2 As SQLiteTransaction = objDB.BeginTransaction
                Using tsSQL2

                    strSQL = "INSERT INTO Voids (Mfg, ProgramName, ProgramNum, Qualification, Product, UPC, SKU, ChainID, StoreID, StoreName, Address, City, State, Zip, Rep) VALUES (@MFG,@PNM,@PNU,@Q,@PRO,@U,@SKU,@CHN,@SID,@SNM,@ADD,@CTY,@ST,@Z,@REP); "
                    strVoids = strSQL

                    objFile.TextFieldType = FileIO.FieldType.Delimited
                    objFile.SetDelimiters(",")
                    mstrProblemVoidsLines = ""
                    mintVoidsLines = 0
                    mintProblemVoidsLines = 0

                    Do While Not objFile.EndOfData
                        Try
                            strFields = objFile.ReadFields
                            ' Only rows with fewer than two fields are skipped here, yet indexes 2
                            ' to 14 are read below. A row with 2 to 14 fields throws
                            ' IndexOutOfRange, and the inner Catch counts it as a problem line.
                            If strFields.Length < 2 Then
                                Continue Do
                            End If
                            ' Skips the header row, which is recognised by MFG in its first field.
                            If strFields(0) = "MFG" Then Continue Do
                            Try
                                If strFields Is Nothing = False Then
                                    strSQL = strVoids
                                    ' The same command is reused for every row, so the parameters
                                    ' from the previous row must be cleared before the new values
                                    ' are added.
                                    objCMD.Parameters.Clear()
                                    objCMD.Parameters.AddWithValue("@MFG", strFields(0))
                                    objCMD.Parameters.AddWithValue("@PNM", strFields(1))
                                    objCMD.Parameters.AddWithValue("@PNU", strFields(2))
                                    objCMD.Parameters.AddWithValue("@Q", strFields(3))
                                    objCMD.Parameters.AddWithValue("@PRO", strFields(4))
                                    objCMD.Parameters.AddWithValue("@U", strFields(5))

                                    ' CInt fails on a blank or non-numeric SKU and the row is
                                    ' counted as a problem. A numeric SKU is rebuilt with zero
                                    ' padding to six digits, so 4521 is stored as 004521 and
                                    ' 004521 in the file stays 004521.
                                    intSKU = CInt(strFields(6))

                                    objCMD.Parameters.AddWithValue("@SKU", intSKU.ToString.PadLeft(6, "0"c))
                                    objCMD.Parameters.AddWithValue("@CHN", strFields(7))
                                    objCMD.Parameters.AddWithValue("@SID", strFields(8))
                                    objCMD.Parameters.AddWithValue("@SNM", strFields(9))
                                    objCMD.Parameters.AddWithValue("@ADD", strFields(10))
                                    objCMD.Parameters.AddWithValue("@CTY", strFields(11))
                                    objCMD.Parameters.AddWithValue("@ST", strFields(12))
                                    objCMD.Parameters.AddWithValue("@Z", strFields(13))
                                    objCMD.Parameters.AddWithValue("@REP", strFields(14))

                                    objCMD.CommandText = strSQL
                                    objCMD.ExecuteNonQuery()
                                    mintVoidsLines += 1
                                End If

                            Catch ex As Exception
                                mintProblemVoidsLines += 1
                                ' This reads strFields(1), which exists because short rows were
                                ' filtered above, so building the problem text cannot throw for a
                                ' counted row.
                                mstrProblemVoidsLines &= "*** " & strFields(0).ToString & "-" & strFields(1).ToString & " " & vbCrLf

                            End Try
                        Catch ex As Exception
                            mstrError = ex.Message
                        End Try
                    Loop

                    objCMD.Dispose()
                    objCMD = Nothing

                    ' The commit is inside the Using. If an exception leaves the loop before this
                    ' point, disposing the transaction rolls back every insert from this file.
                    tsSQL2.Commit()
                End Using
                tsSQL2.Dispose()

                objFile.Dispose()
            End Using
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            InternalLoadVoidsFromFile = False
            AddToLog("*** " & mstrError)
        End Try

    End Function

    ''' <summary>
    ''' Returns mobjOrders, which none of the methods here assign.
    ''' </summary>
    Public ReadOnly Property ObjOrders() As SQLiteDataReader
        Get
            ObjOrders = mobjOrders

        End Get
    End Property
    ''' <summary>
    ''' Creates an empty table on first read, so callers and IntOrderCount never get Nothing.
    ''' </summary>
    Public Property DtOrders As DataTable
        Get
            If mdtOrders Is Nothing Then
                mdtOrders = New DataTable
            End If
            Return mdtOrders
        End Get
        Set(value As DataTable)
            mdtOrders = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the DtOrders getter rather than the field, so this returns 0 before any load instead of
    ''' failing.
    ''' </summary>
    Public ReadOnly Property IntOrderCount As Integer
        Get
            Try
                Return DtOrders.Rows.Count

            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Loads every row of COGrid into the orders table, replacing what was there. The result and
    ''' any error come from the worker method.
    ''' </summary>
    Public Function LoadCurrentOrdersFromDB() As Boolean
        Dim strSQL As String = "Select * from COGrid"
        Try
            LoadCurrentOrdersFromDB = InternalLoadOrdersFromDB(strSQL)


        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadOrders " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills a new DataSet from the given query and keeps its first table as the orders table.
    ''' Because Fill copies the rows, the table stays usable after the connection closes. If the
    ''' query fails, the old table is left unchanged.
    ''' </summary>
    Private Function InternalLoadOrdersFromDB(ByVal pstrSQL As String) As Boolean
        Dim ds As Data.DataSet
        Dim adt As Data.SQLite.SQLiteDataAdapter
        Dim objCMD As SQLiteCommand
        Try
            Using conSQLite As SQLiteConnection = New SQLiteConnection(StrConn)
                conSQLite.Open()

                objCMD = conSQLite.CreateCommand
                ds = New Data.DataSet
                adt = New Data.SQLite.SQLiteDataAdapter(pstrSQL, conSQLite)

                adt.Fill(ds)

                mdtOrders = New Data.DataTable
                mdtOrders = ds.Tables(0)
                objCMD.Dispose()
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadOrders " & mstrError)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Replaces the orders table with the rows of ORDERS whose OrderID matches the parameter. An
    ''' unknown ID gives an empty table with the preset columns and still returns True.
    ''' </summary>
    Public Function LoadOrderFromDB(ByVal pstrOrderID As String) As Boolean

        Try

            If mdtOrders IsNot Nothing Then
                mdtOrders = Nothing
            End If
            mdtOrders = New DataTable
            Dim intX As Integer
            Dim objData As SQLiteDataReader
            ' Adds the 16 columns named in strODTSQLColumn(0) to strODTSQLColumn(15) first, so
            ' they keep that order. DataTable.Load then fills these columns by matching names and
            ' appends any reader column not listed.
            For intX = 0 To 15
                mdtOrders.Columns.Add(strODTSQLColumn(intX))
            Next
            Using objDB As SQLiteConnection = New SQLiteConnection(StrConn)
                objDB.Open()
                Dim objCMD As SQLiteCommand = objDB.CreateCommand
                objCMD.CommandText = "SELECT * FROM ORDERS WHERE OrderID = @OrderID"
                objCMD.Parameters.AddWithValue("@OrderID", pstrOrderID)
                objData = objCMD.ExecuteReader()

                ' Load reads the reader to its end inside the Using, before the connection is
                ' closed.
                mdtOrders.Load(objData)
                AddToLog(" Order Loaded: " & mdtOrders.Rows.Count)
                objCMD.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadOrders " & mstrError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Creates an empty table on first read, so callers can bind to it before any file data exists.
    ''' </summary>
    Public Property DtFiles As DataTable
        Get
            If mdtFiles Is Nothing Then
                mdtFiles = New DataTable
            End If
            Return mdtFiles

        End Get
        Set(value As DataTable)
            mdtFiles = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the field directly instead of DtFiles. Before the table is created, Rows fails with a
    ''' null reference and the Catch returns 0.
    ''' </summary>
    Public ReadOnly Property IntFileCount As Integer
        Get
            Try
                Return mdtFiles.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Resets the in-memory files table, then drops and recreates the FILES table. Filename is its
    ''' primary key, and Lines defaults to 0. Each SQL step logs and ignores its own failure, so the
    ''' method returns True whenever the connection opens.
    ''' </summary>
    Public Function ClearFiles() As Boolean
        Try
            If mdtFiles Is Nothing = False Then
                mdtFiles = Nothing
            End If
            mdtFiles = New DataTable

            Dim objDB As SQLiteConnection
            Dim objCMD As SQLiteCommand
            Dim strSQL As String
            objDB = New SQLiteConnection(StrConn)
            Using objDB

                objDB.Open()
                objCMD = objDB.CreateCommand

                strSQL = "DROP TABLE FILES "
                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog("*** " & mstrError)
                End Try

                ' The primary key means a Filename can be stored only once, so a second insert of
                ' the same name fails until the table is cleared again.
                strSQL = "CREATE TABLE [FILES] ([Filename] varchar(10)  UNIQUE NOT NULL PRIMARY KEY,[Created] date  NOT NULL,[Modified] date  NOT NULL,[Lines] integer DEFAULT '0' NOT NULL)"

                Try
                    objCMD.CommandText = strSQL
                    objCMD.ExecuteNonQuery()
                Catch ex As Exception

                    mstrError = ex.Message
                    AddToLog("*** " & mstrError)
                End Try


                objCMD.Dispose()
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : ClearFiles " & mstrError)
            Return False
        End Try
    End Function

End Class
