' Loads customer purchase-history rows from comma-delimited files into a SQLite CustHist table,
' then reads that history back into DataTables for display, joined with items, prices and the
' lines of the selected order. The main import drops and recreates the table, then loads each
' matching file in the configured folder inside one transaction and deletes the file once it
' loads; the alternate import adds rows without clearing. Query methods take the customer number
' and order ID from StrCustNum and IntOrderID, which are captured from ObjSettings.ObjSelOrder
' when the object is built. Results go to Dt, DtFilter1 and DtFilter2. Each method catches its own
' errors, stores the message in StrError, appends it to StrLog and returns False rather than
' throwing.
Imports System.Data.SQLite
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Public Class ClsDEPCustHistory

    ''' <summary>
    ''' Holds the message of the most recent caught exception. Every write replaces the text rather
    ''' than adding to it, so only the last failure survives. A later successful call does not clear
    ''' it.
    ''' </summary>
    Private mstrError As String = ""
    Public Property StrError() As String
        Get
            StrError = mstrError
        End Get
        Set(ByVal value As String)
            mstrError = value
        End Set
    End Property
    Private mstrMessage As String = ""
    Public Property StrMessage() As String
        Get
            StrMessage = mstrMessage
        End Get
        Set(ByVal value As String)
            mstrMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Collects a running text trail, one CRLF-terminated line per AddToLog call. It grows until
    ''' ClearLog runs, and New clears it before writing its first entry.
    ''' </summary>
    Private mstrLog As String = ""
    Public Property StrLog() As String
        Get
            StrLog = mstrLog
        End Get
        Set(ByVal value As String)
            mstrLog = value
        End Set
    End Property

    ''' <summary>
    ''' Only the log text is reset; StrError keeps whatever message it last held.
    ''' </summary>
    Public Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The parameter has no declared type, so callers can pass numbers such as row counts. The
    ''' &amp; operator turns them into text before the line break is added.
    ''' </summary>
    Private Sub AddToLog(ByVal pstrMessage)
        Try
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The field initializers for the customer number and order ID run before this body. The shared
    ''' instance counter in ObjSettings is raised once per object created.
    ''' </summary>
    Public Sub New()
        Try
            ClearLog()
            AddToLog("clsDEPCustHistory : New.")
            ObjSettings.intCustHistoryInstance += 1
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    'Run when destroying parent object.
    Public Sub Cleanup()
        ' Only writes a log line. No connection or file is kept open between calls, because each
        ' database method opens and disposes its own connection.
        Try
            AddToLog("clsDEPCustHistory : Cleanup")
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Set to a table-wide row count by LoadCustHistoryCountFromDB, but reset to zero and counted
    ''' up per inserted row by each file loader. Its meaning therefore depends on which method ran
    ''' last. After a multi-file import it reflects only the last file processed.
    ''' </summary>
    Private mintLines As Integer = 0
    Public ReadOnly Property IntLines() As Integer
        Get
            Try
                IntLines = mintLines
            Catch ex As Exception
                mstrError = ex.Message
                IntLines = 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Counts rows of the current file that could not be inserted. Insert failures always add to
    ''' it; in the two main loaders, rows with fewer than 16 fields also add to it. It is reset at
    ''' the start of each file.
    ''' </summary>
    Private mintProblemLines As Integer = 0
    Public ReadOnly Property IntProblemLines() As Integer
        Get
            Try
                IntProblemLines = mintProblemLines
            Catch ex As Exception
                mstrError = ex.Message
                mintProblemLines = 0
                IntProblemLines = mintProblemLines
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Lists failed inserts as "*** customer-item" lines, e.g. "*** 001234-42 ". Short rows are
    ''' counted in the problem total but never listed here. It is reset per file.
    ''' </summary>
    Private mstrProblemLines As String = ""
    Public ReadOnly Property StrProblemLines() As String
        Get
            Try
                StrProblemLines = mstrProblemLines
            Catch ex As Exception
                mstrError = ex.Message
                mstrProblemLines = ""
                StrProblemLines = mstrProblemLines
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Counts every CustHist row across all customers, not just the current one. It returns False
    ''' if the table is missing, for example after a failed recreate in ClearCustHistory.
    ''' </summary>
    Public Function LoadCustHistoryCountFromDB() As Boolean
        Try
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim strSql As String
                strSql = "SELECT count(*) FROM CustHist "
                com.CommandText = strSql
                ' ExecuteScalar gives back a Long that VB narrows implicitly to Integer. A count
                ' beyond the Integer range would throw and land in the catch, returning False.
                mintLines = com.ExecuteScalar
                AddToLog(" CustHist Loaded: " & mintLines)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustHistoryCountFromDB " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empties the history by dropping and recreating the table. Each statement has its own Try, so
    ''' a missing table on the first run does not stop the create step. The function returns True
    ''' even when the create itself failed; only a connection failure yields False. Callers needing
    ''' certainty should check StrError.
    ''' </summary>
    Public Function ClearCustHistory() As Boolean
        Try
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim strSql As String
                strSql = "DROP TABLE CustHist "
                ' The drop throws when CustHist does not exist yet. It is caught here so the
                ' CREATE below still runs.
                Try
                    com.CommandText = strSql
                    com.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(" *** : Could not drop table CustHist. " & mstrError)
                End Try

                ' The table is spelled CUSTHIST here and CustHist elsewhere; SQLite matches
                ' identifiers case-insensitively, so the inserts and queries find it. The table is
                ' created with no index, so CreateCustHistIndexes must be called again after each
                ' reload.
                strSql = "CREATE TABLE CUSTHIST (CUSTNUM varchar(6) NOT NULL , WHSE varchar(6) NOT NULL, CATNO varchar(6) NOT NULL," _
                & " SCNO varchar(6) NOT NULL, PCNO varchar(6) NOT NULL, BRAND varchar(20)," _
                & " PHNO varchar(6) NOT NULL, ITEMNO varchar(6) NOT NULL, ITEM varchar(35) NOT NULL," _
                & " SSU varchar(1) NOT NULL, UNIT varchar(1) NOT NULL, SELLABLE varchar(1) NOT NULL," _
                & " YTDQTY INTEGER, TOTINV INTEGER, MINQTY INTEGER, MAXQTY INTEGER, AVGQTY INTEGER," _
                & " LastPurch varchar(12)  )"
                Try
                    com.CommandText = strSql
                    com.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(" *** : Could not create table CustHist. " & mstrError)
                End Try
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : ClearCustHistory " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the whole history with the contents of files matching C*.OSH in StrDOSRPath. Each
    ''' file that loads is deleted; a file whose loader returns False stays in the folder for a
    ''' later run. The function returns True even when some files fail; only an error reaching this
    ''' level, such as an unreadable folder, returns False.
    ''' </summary>
    Public Function LoadCustHistoryFromFile() As Boolean
        Dim strLoadResult = ""
        Try
            ClearCustHistory()

            Dim nfo As New DirectoryInfo(ObjSettings.StrDOSRPath)
            ' GetFiles returns the files in no guaranteed order. The line counters are reset for
            ' each file, so after the loop IntLines and IntProblemLines describe whichever file
            ' came last.
            For Each oFile As FileInfo In nfo.GetFiles("C*.OSH")
                If InternalLoadCustHistoryFromFile(oFile.FullName) Then
                    strLoadResult += "Loaded: " & oFile.Name & vbCrLf
                    ' Deletion happens only after the loader reports success. The loader reports
                    ' success even when rows were skipped or failed, so a file with problem rows
                    ' is still removed.
                    System.IO.File.Delete(oFile.FullName)
                Else
                    strLoadResult += " ***:   " & oFile.Name & vbCrLf
                End If
            Next

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHotListFromFile " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses one file into CustHist rows through a single reused parameterized INSERT inside one
    ''' transaction. The customer number comes from the file name, and each record supplies the
    ''' other columns by field position. Header rows and excluded categories are skipped silently.
    ''' Short rows and failed inserts are counted, and neither stops the loop. The function returns
    ''' False only when an exception escapes the row loop, such as a failure to open the file or the
    ''' database.
    ''' </summary>
    Private Function InternalLoadCustHistoryFromFile(ByVal pstrPathFile As String) As Boolean
        Try

            'Open text file.
            Dim rdr As New TextFieldParser(pstrPathFile)

            'Setup reader.
            Dim strA() As String
            Dim strLine As String
            Dim strInsert1 As String = ""
            Dim strInsert2 As String = ""
            Dim strFileCustNum As String = ""
            Dim blnLongInsert As Boolean = False


            ' Derives the customer number by stripping the folder, the separator plus "C", and the
            ' extension. For a file StrDOSRPath & gstrPathSep & "C001234.OSH", the three replaces
            ' leave "001234".
            strFileCustNum = pstrPathFile
            strFileCustNum = strFileCustNum.Replace(ObjSettings.StrDOSRPath, "")
            strFileCustNum = strFileCustNum.Replace(gstrPathSep & "C", "")
            strFileCustNum = strFileCustNum.Replace(".OSH", "")

            ' All of the file's inserts share one transaction, committed once after the last row.
            ' If an exception escapes before Commit, disposing the transaction rolls back every
            ' row of this file; the function then returns False and the file is kept.
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim tran As SQLiteTransaction
                tran = conMaster.BeginTransaction

                Using tran
                    ' The first statement has no LastPurch column. It is used until a record with
                    ' exactly 17 fields appears.
                    strLine = "INSERT INTO CustHist (CustNum, Whse, CatNo, SCNo, PCNo, Brand, PHNo, ItemNo, Item, SSU, " _
                & "Unit, Sellable, YTDQty, TotInv, MinQty, MaxQty, AvgQty) VALUES (" _
                & ":CN, :W, :Cat, :SC, :PC, :B, :PH, :IN, :IM, :SSU, " _
                & ":U, :SE, :YTD, :TI, :MIN, :MAX, :AVG); "

                    strInsert1 = strLine
                    ' TextFieldParser splits on commas and by default honours double-quoted
                    ' fields, so a quoted value may itself contain commas.
                    rdr.TextFieldType = FieldType.Delimited
                    rdr.SetDelimiters(",")
                    ' The counters and the problem list are reset for each file, not for each
                    ' import run.
                    mstrProblemLines = ""
                    mintLines = 0
                    mintProblemLines = 0

                    Do While Not rdr.EndOfData
                        Try
                            'Read values into array.
                            strA = rdr.ReadFields

                            ' Fields 0 to 15 are always read below, so anything shorter is counted
                            ' as a problem and skipped before any index is touched.
                            If strA.Length < 16 Then
                                mintProblemLines += 1
                                Continue Do
                            End If

                            ' The first 17-field record switches this file to the 18-column insert
                            ' with LastPurch, and the flag stops the statement being rebuilt. A
                            ' 17-field header row also flips the switch, because this check runs
                            ' before the header test. Later 16-field rows still use the long form,
                            ' with an empty LastPurch.
                            If Not blnLongInsert And strA.Length = 17 Then
                                strLine = "INSERT INTO CustHist (CustNum, Whse, CatNo, SCNo, PCNo, Brand, PHNo, ItemNo, Item, SSU, " _
                & "Unit, Sellable, YTDQty, TotInv, MinQty, MaxQty, AvgQty, LastPurch) VALUES (" _
                & ":CN, :W, :Cat, :SC, :PC, :B, :PH, :IN, :IM, :SSU, " _
                & ":U, :SE, :YTD, :TI, :MIN, :MAX, :AVG, :LP); "

                                strInsert1 = strLine
                                blnLongInsert = True
                            End If

                            ' The header row is recognised only by its first field being exactly
                            ' "WHSE"; it counts neither as a loaded row nor as a problem.
                            If strA(0) = "WHSE" Then Continue Do

                            Try
                                If Not strA Is Nothing Then
                                    ' Rows whose category field is excluded by the settings are
                                    ' skipped without being counted anywhere.
                                    If ObjSettings.BlnCatExcluded(strA(1)) Then Continue Do
                                    strLine = strInsert1
                                    ' The same command object is reused for every row. Without
                                    ' clearing, AddWithValue would pile up duplicate parameters
                                    ' from earlier rows.
                                    com.Parameters.Clear()
                                    com.Parameters.AddWithValue(":CN", strFileCustNum)
                                    com.Parameters.AddWithValue(":W", strA(0))
                                    com.Parameters.AddWithValue(":Cat", strA(1))
                                    com.Parameters.AddWithValue(":SC", strA(2))
                                    com.Parameters.AddWithValue(":PC", strA(3))
                                    strA(4) = strA(4).Replace("'", "")     'Some brand names have 's.
                                    com.Parameters.AddWithValue(":B", strA(4))
                                    com.Parameters.AddWithValue(":PH", strA(5))
                                    ' Item numbers are left-padded with zeros to six characters,
                                    ' e.g. "42" becomes "000042"; longer values pass through
                                    ' unchanged.
                                    com.Parameters.AddWithValue(":IN", strA(6).PadLeft(6, "0"))
                                    ' Besides apostrophes and commas, '@' characters are also
                                    ' stripped from the item description, so the stored text can
                                    ' differ from the file.
                                    strA(7) = strA(7).Replace("@", "")
                                    strA(7) = strA(7).Replace("'", "")     'apostrophies removed .
                                    strA(7) = strA(7).Replace(",", "")     'commars make insert into field and not the next. "
                                    com.Parameters.AddWithValue(":IM", strA(7))
                                    com.Parameters.AddWithValue(":SSU", strA(8))
                                    com.Parameters.AddWithValue(":U", strA(9))
                                    com.Parameters.AddWithValue(":SE", strA(10))
                                    com.Parameters.AddWithValue(":YTD", strA(11))
                                    com.Parameters.AddWithValue(":TI", strA(12))
                                    com.Parameters.AddWithValue(":MIN", strA(13))
                                    com.Parameters.AddWithValue(":MAX", strA(14))
                                    com.Parameters.AddWithValue(":AVG", strA(15))
                                    ' For a 16-field record, index 16 is out of range and throws,
                                    ' so an empty string is bound for LastPurch instead.
                                    Try
                                        com.Parameters.AddWithValue(":LP", strA(16))
                                    Catch ex As Exception
                                        com.Parameters.AddWithValue(":LP", "")
                                    End Try

                                    com.CommandText = strLine
                                    com.ExecuteNonQuery()
                                    ' Counts only rows actually inserted; skipped header and
                                    ' excluded rows do not add to it.
                                    mintLines += 1
                                End If
                            Catch ex As Exception
                                ' The item number in the problem entry is the raw field, before
                                ' padding. A failure while binding or inserting lands here and
                                ' never reaches the outer catch.
                                mintProblemLines += 1
                                mstrProblemLines += "*** " & strFileCustNum & "-" & strA(6).ToString & " " & vbCrLf
                            End Try

                        Catch ex As Exception
                            ' Errors from reading the record itself, such as a malformed quoted
                            ' line, only set StrError. They add nothing to the problem count or
                            ' list.
                            mstrError = ex.Message
                        End Try
                    Loop

                    com.Dispose()
                    com = Nothing

                    ' Commit runs once after the whole file, so a file's rows become visible
                    ' together.
                    tran.Commit()

                End Using
                tran.Dispose()
                rdr.Dispose()
            End Using
            ' Returns True even if every row was a problem; callers judge the outcome from
            ' IntLines and IntProblemLines.
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ' Assigning to the function name sets the return value to False for the failure path.
            InternalLoadCustHistoryFromFile = False
            AddToLog("*** " & mstrError)
        End Try

    End Function

    ''' <summary>
    ''' Performs the same steps as LoadCustHistoryFromFile on the same folder and pattern, but hands
    ''' each file to InternalLoadCustHistoryFromFile2. It also clears the table first, so existing
    ''' history is lost.
    ''' </summary>
    Public Function LoadCustHistoryFromFile2() As Boolean
        Dim strLoadResult = ""
        Try
            ClearCustHistory()

            Dim nfo As New DirectoryInfo(ObjSettings.StrDOSRPath)
            For Each oFile As FileInfo In nfo.GetFiles("C*.OSH")
                If InternalLoadCustHistoryFromFile2(oFile.FullName) Then
                    strLoadResult += "Loaded: " & oFile.Name & vbCrLf
                    System.IO.File.Delete(oFile.FullName)
                Else
                    strLoadResult += " ***:   " & oFile.Name & vbCrLf
                End If
            Next

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHotListFromFile2 " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses the file with the same field positions, cleaning and 16/17-field rules as
    ''' InternalLoadCustHistoryFromFile, with one transaction per file and counters reset per file.
    ''' </summary>
    Private Function InternalLoadCustHistoryFromFile2(ByVal pstrPathFile As String) As Boolean
        Try

            'Open text file.
            Dim rdr As New TextFieldParser(pstrPathFile)

            'Setup reader.
            Dim strA() As String
            Dim strLine As String
            Dim strInsert1 As String = ""
            Dim strInsert2 As String = ""
            Dim strFileCustNum As String = ""
            Dim blnLongInsert As Boolean = False


            ' Uses the same file-name stripping as the first loader; "C001234.OSH" in StrDOSRPath
            ' gives customer "001234".
            strFileCustNum = pstrPathFile
            strFileCustNum = strFileCustNum.Replace(ObjSettings.StrDOSRPath, "")
            strFileCustNum = strFileCustNum.Replace(gstrPathSep & "C", "")
            strFileCustNum = strFileCustNum.Replace(".OSH", "")

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim tran As SQLiteTransaction
                tran = conMaster.BeginTransaction

                ' Rows are inserted inside this transaction and committed together. An escaping
                ' exception disposes the transaction uncommitted, which rolls the file's rows
                ' back.
                Using tran
                    strLine = "INSERT INTO CustHist (CustNum, Whse, CatNo, SCNo, PCNo, Brand, PHNo, ItemNo, Item, SSU, " _
                & "Unit, Sellable, YTDQty, TotInv, MinQty, MaxQty, AvgQty) VALUES (" _
                & ":CN, :W, :Cat, :SC, :PC, :B, :PH, :IN, :IM, :SSU, " _
                & ":U, :SE, :YTD, :TI, :MIN, :MAX, :AVG); "

                    strInsert1 = strLine
                    rdr.TextFieldType = FieldType.Delimited
                    rdr.SetDelimiters(",")
                    mstrProblemLines = ""
                    mintLines = 0
                    mintProblemLines = 0

                    Do While Not rdr.EndOfData
                        Try
                            'Read values into array.
                            strA = rdr.ReadFields

                            ' The 16-field minimum guards the fixed indexes 0 to 15 read below;
                            ' shorter records only bump the problem count.
                            If strA.Length < 16 Then
                                mintProblemLines += 1
                                Continue Do
                            End If

                            ' The LastPurch form is chosen once, by the first record with exactly
                            ' 17 fields, and kept for the rest of the file.
                            If Not blnLongInsert And strA.Length = 17 Then
                                strLine = "INSERT INTO CustHist (CustNum, Whse, CatNo, SCNo, PCNo, Brand, PHNo, ItemNo, Item, SSU, " _
                & "Unit, Sellable, YTDQty, TotInv, MinQty, MaxQty, AvgQty, LastPurch) VALUES (" _
                & ":CN, :W, :Cat, :SC, :PC, :B, :PH, :IN, :IM, :SSU, " _
                & ":U, :SE, :YTD, :TI, :MIN, :MAX, :AVG, :LP); "

                                strInsert1 = strLine
                                blnLongInsert = True
                            End If

                            If strA(0) = "WHSE" Then Continue Do

                            Try
                                If Not strA Is Nothing Then
                                    If ObjSettings.BlnCatExcluded(strA(1)) Then Continue Do
                                    strLine = strInsert1
                                    com.Parameters.Clear()
                                    com.Parameters.AddWithValue(":CN", strFileCustNum)
                                    com.Parameters.AddWithValue(":W", strA(0))
                                    com.Parameters.AddWithValue(":Cat", strA(1))
                                    com.Parameters.AddWithValue(":SC", strA(2))
                                    com.Parameters.AddWithValue(":PC", strA(3))
                                    strA(4) = strA(4).Replace("'", "")     'Some brand names have 's.
                                    com.Parameters.AddWithValue(":B", strA(4))
                                    com.Parameters.AddWithValue(":PH", strA(5))
                                    ' Padding keeps item numbers at six characters: "7" becomes
                                    ' "000007".
                                    com.Parameters.AddWithValue(":IN", strA(6).PadLeft(6, "0"))
                                    strA(7) = strA(7).Replace("@", "")
                                    strA(7) = strA(7).Replace("'", "")     'apostrophies removed .
                                    strA(7) = strA(7).Replace(",", "")     'commars make insert into field and not the next. "
                                    com.Parameters.AddWithValue(":IM", strA(7))
                                    com.Parameters.AddWithValue(":SSU", strA(8))
                                    com.Parameters.AddWithValue(":U", strA(9))
                                    com.Parameters.AddWithValue(":SE", strA(10))
                                    com.Parameters.AddWithValue(":YTD", strA(11))
                                    com.Parameters.AddWithValue(":TI", strA(12))
                                    com.Parameters.AddWithValue(":MIN", strA(13))
                                    com.Parameters.AddWithValue(":MAX", strA(14))
                                    com.Parameters.AddWithValue(":AVG", strA(15))
                                    ' A missing 17th field throws on the index and falls back to
                                    ' an empty LastPurch.
                                    Try
                                        com.Parameters.AddWithValue(":LP", strA(16))
                                    Catch ex As Exception
                                        com.Parameters.AddWithValue(":LP", "")
                                    End Try

                                    com.CommandText = strLine
                                    com.ExecuteNonQuery()
                                    mintLines += 1
                                End If
                            Catch ex As Exception
                                mintProblemLines += 1
                                ' Only failed inserts are listed, keyed by file customer and
                                ' unpadded item field.
                                mstrProblemLines += "*** " & strFileCustNum & "-" & strA(6).ToString & " " & vbCrLf
                            End Try

                        Catch ex As Exception
                            mstrError = ex.Message
                        End Try
                    Loop

                    com.Dispose()
                    com = Nothing

                    ' A single commit after the loop makes the file's rows all-or-nothing with
                    ' respect to escaping exceptions.
                    tran.Commit()

                End Using
                tran.Dispose()
                rdr.Dispose()
            End Using
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            InternalLoadCustHistoryFromFile2 = False
            AddToLog("*** " & mstrError)
        End Try

    End Function

    ''' <summary>
    ''' Builds the composite index on customer, warehouse and item number. That index matches the
    ''' WHERE and join columns of the history queries. Dropping the table in ClearCustHistory also
    ''' drops this index, so this must run again after each reload. A CREATE failure, for example
    ''' when the index already exists, is logged and still returns True. The connection is outside
    ''' any Try, so a failure to open it propagates to the caller.
    ''' </summary>
    Public Function CreateCustHistIndexes() As Boolean
        Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            conMaster.Open()
            Dim com As SQLiteCommand
            com = conMaster.CreateCommand

            Dim strSql As String

            strSql = "CREATE INDEX [IDX_CUSTHIST_CustNum_Whse_Item] ON [CUSTHIST] ( "
            strSql = strSql & " [CUSTNUM]  ASC, "
            strSql = strSql & " [WHSE]  ASC, "
            strSql = strSql & " [ITEMNO] Asc "
            strSql = strSql & " ) "
            Try
                com.CommandText = strSql
                com.ExecuteNonQuery()
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Could not CustHist indexes. " & mstrError)
            End Try

        End Using
        Return True

    End Function


    ''' <summary>
    ''' Loads files matching C*.OSH from the alternate folder StrDOAltSRPath. Unlike the main import
    ''' it does not clear the table first, so these rows are added to whatever history is already
    ''' there. Loaded files are deleted and failed ones are kept.
    ''' </summary>
    Public Function LoadAltCustHistoryFromFile() As Boolean
        Dim blnResult = False
        Dim strLoadResult = ""
        Try


            Dim nfo As New DirectoryInfo(ObjSettings.StrDOAltSRPath)
            For Each oFile As FileInfo In nfo.GetFiles("C*.OSH")
                If InternalLoadAltCustHistoryFromFile(oFile.FullName) Then
                    strLoadResult += "Loaded: " & oFile.Name & vbCrLf
                    System.IO.File.Delete(oFile.FullName)
                Else
                    strLoadResult += " ***:   " & oFile.Name & vbCrLf
                End If
            Next
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadAltCustHistoryFromFile " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A simpler variant of the file loader. It always uses the 17-column insert, so rows from the
    ''' alternate folder leave LastPurch as NULL and any 17th field is ignored. Short rows are
    ''' skipped without being counted as problems. Only the item description is cleaned; brand text
    ''' and '@' characters are kept as read.
    ''' </summary>
    Private Function InternalLoadAltCustHistoryFromFile(ByVal pstrPathFile As String) As Boolean
        Try

            'Open text file.
            Dim rdr As New TextFieldParser(pstrPathFile)

            'Setup reader.
            Dim strA() As String
            Dim strLine As String
            Dim strInsert1 As String = ""
            Dim strFileCustNum As String = ""

            strFileCustNum = pstrPathFile
            ' The path stripped here is the alternate folder, so the customer number comes out the
            ' same way: "C001234.OSH" gives "001234".
            strFileCustNum = strFileCustNum.Replace(ObjSettings.StrDOAltSRPath, "")
            strFileCustNum = strFileCustNum.Replace(gstrPathSep & "C", "")
            strFileCustNum = strFileCustNum.Replace(".OSH", "")

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim tran As SQLiteTransaction
                tran = conMaster.BeginTransaction

                ' One transaction per file, committed after the loop; an escaping exception rolls
                ' the file back when the transaction is disposed.
                Using tran
                    strLine = "INSERT INTO CustHist (CustNum, Whse, CatNo, SCNo, PCNo, Brand, PHNo, ItemNo, Item, SSU, " _
                & "Unit, Sellable, YTDQty, TotInv, MinQty, MaxQty, AvgQty) VALUES (" _
                & ":CN, :W, :Cat, :SC, :PC, :B, :PH, :IN, :IM, :SSU, " _
                & ":U, :SE, :YTD, :TI, :MIN, :MAX, :AVG); "

                    strInsert1 = strLine
                    rdr.TextFieldType = FieldType.Delimited
                    rdr.SetDelimiters(",")
                    mstrProblemLines = ""
                    mintLines = 0
                    mintProblemLines = 0

                    Do While Not rdr.EndOfData
                        Try
                            'Read values into array.
                            strA = rdr.ReadFields
                            ' Here short records are dropped silently and do not raise
                            ' IntProblemLines, unlike the main loaders.
                            If strA.Length < 16 Then Continue Do
                            If strA(0) = "WHSE" Then Continue Do

                            Try
                                If Not strA Is Nothing Then
                                    If ObjSettings.BlnCatExcluded(strA(1)) Then Continue Do
                                    strLine = strInsert1
                                    com.Parameters.Clear()
                                    com.Parameters.AddWithValue(":CN", strFileCustNum)
                                    com.Parameters.AddWithValue(":W", strA(0))
                                    com.Parameters.AddWithValue(":Cat", strA(1))
                                    com.Parameters.AddWithValue(":SC", strA(2))
                                    com.Parameters.AddWithValue(":PC", strA(3))
                                    com.Parameters.AddWithValue(":B", strA(4))
                                    com.Parameters.AddWithValue(":PH", strA(5))
                                    ' Item numbers are padded to six digits the same way as the
                                    ' main import, so rows from both sources use one item format.
                                    com.Parameters.AddWithValue(":IN", strA(6).PadLeft(6, "0"))
                                    strA(7) = strA(7).Replace("'", "")     'apostrophies removed needed for insert into data base. .
                                    strA(7) = strA(7).Replace(",", "")     'commars make insert into field and not the next. "
                                    com.Parameters.AddWithValue(":IM", strA(7))
                                    com.Parameters.AddWithValue(":SSU", strA(8))
                                    com.Parameters.AddWithValue(":U", strA(9))
                                    com.Parameters.AddWithValue(":SE", strA(10))
                                    com.Parameters.AddWithValue(":YTD", strA(11))
                                    com.Parameters.AddWithValue(":TI", strA(12))
                                    com.Parameters.AddWithValue(":MIN", strA(13))
                                    com.Parameters.AddWithValue(":MAX", strA(14))
                                    com.Parameters.AddWithValue(":AVG", strA(15))

                                    com.CommandText = strLine
                                    com.ExecuteNonQuery()
                                    mintLines += 1
                                End If
                            Catch ex As Exception
                                ' Insert failures are still counted and listed even though short
                                ' rows are not.
                                mintProblemLines += 1
                                mstrProblemLines += "*** " & strFileCustNum & "-" & strA(6).ToString & " " & vbCrLf
                            End Try

                        Catch ex As Exception
                            mstrError = ex.Message
                        End Try
                    Loop

                    com.Dispose()
                    com = Nothing

                    ' Commit makes all of this file's appended rows visible at once.
                    tran.Commit()

                End Using
                tran.Dispose()
                rdr.Dispose()
            End Using

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            InternalLoadAltCustHistoryFromFile = False
            AddToLog("*** " & mstrError)
        End Try

    End Function

    ''' <summary>
    ''' Holds the result of the last LoadHistory or LoadHistoryV2 call. Each call replaces it with a
    ''' new table, so a reference taken earlier keeps the old rows.
    ''' </summary>
    Private mdt As DataTable
    Public Property Dt() As DataTable
        Get
            Dt = mdt
        End Get
        Set(ByVal value As DataTable)
            mdt = value
        End Set
    End Property

    ''' <summary>
    ''' Records the sort requested by the last history load; it is read back when the ORDER BY
    ''' clause is built.
    ''' </summary>
    Private mstrSortBy As String = ""

    ''' <summary>
    ''' Before any history load Dt is Nothing; the resulting exception is caught and 0 is returned.
    ''' </summary>
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                IntCount = Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                IntCount = 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Gives each load a fresh, empty table so DataTable.Load does not merge new rows into earlier
    ''' results. Callers ignore the Boolean result.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If Not mdt Is Nothing Then mdt = Nothing
            mdt = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Holds the distinct code:name choices built by LoadFilter1 for the first filter list.
    ''' </summary>
    Private mdtFilter1 As DataTable
    Public Property DtFilter1() As DataTable
        Get
            DtFilter1 = mdtFilter1
        End Get
        Set(ByVal value As DataTable)
            mdtFilter1 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the subclass choices built by LoadFilter2 for a chosen category.
    ''' </summary>
    Private mdtFilter2 As DataTable
    Public Property DtFilter2() As DataTable
        Get
            DtFilter2 = mdtFilter2
        End Get
        Set(ByVal value As DataTable)
            mdtFilter2 = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the first filter table so a new list never mixes with the previous one.
    ''' </summary>
    Private Function ResetFilter1() As Boolean
        Try
            If Not mdtFilter1 Is Nothing Then mdtFilter1 = Nothing
            mdtFilter1 = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the second filter table before each subclass load.
    ''' </summary>
    Private Function ResetFilter2() As Boolean
        Try
            If Not mdtFilter2 Is Nothing Then mdtFilter2 = Nothing
            mdtFilter2 = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Record the last filter type and value passed in; LoadFilter1 sets only the type, while the
    ''' history loads set both.
    ''' </summary>
    Private mintFilterBy As Integer
    Private mstrFilterBy As String
    ''' <summary>
    ''' Lists the distinct values of one grouping column for the current customer's history, with
    ''' names from the classes table. Filter types map as 1 category, 2 subclass, 3 PCNo, 4 PHNo and
    ''' 5 brand. Display is "code:name", and the history loads later split it at the colon. An
    ''' unknown filter type returns True with the freshly emptied table.
    ''' </summary>
    Public Function LoadFilter1(ByVal pintFilterBy As Integer) As Boolean
        Try
            ResetFilter1()
            mintFilterBy = pintFilterBy

            Dim strSql As String
            Dim dr As SQLiteDataReader
            Select Case pintFilterBy
                Case 1
                    ' Cases 1 and 2 do not substitute 'None'. When no class matches, ClsName is
                    ' NULL, and so is Display, because concatenating NULL in SQLite yields NULL.
                    strSql = "select distinct h.CatNo, C.ClsName, ( h.CatNo || ':' || C.ClsName ) as Display "
                    strSql += " from custhist H"
                    strSql += " left join classes C on C.ClassType = 'IC' and C.ClsNum = H.CATNO"
                    strSql += " where H.custnum = :CustNum "
                Case 2
                    strSql = "select distinct h.SCNo, C.ClsName, ( h.SCNo || ':' || C.ClsName ) as Display "
                    strSql += " from custhist H"
                    strSql += " left join classes C on C.ClassType = 'SC' and C.ClsNum = H.SCNO"
                    strSql += " where H.custnum = :CustNum "
                Case 3
                    ' Missing class names become 'None'; PCNo "12" with no class row gives Display
                    ' "12:None", and with class "Paint" gives "12:Paint".
                    strSql = "select distinct h.PCNo, ifnull(C.ClsName, 'None') as ClsName, ( h.PCNo || ':' || ifnull(C.ClsName, 'None') ) as Display "
                    strSql += " from custhist H"
                    strSql += " left join classes C on C.ClassType = 'PC' and C.ClsNum = H.PCNO"
                    strSql += " where H.custnum = :CustNum "
                Case 5  'opposite order from the api
                    ' Brand rows are matched to classes of type 'BR' by the brand text itself
                    ' rather than by a numeric code.
                    strSql = "select distinct h.Brand, ifnull(C.ClsName, 'None') as ClsName, ( h.Brand || ':' || ifnull(C.ClsName, 'None') ) as Display "
                    strSql += " from custhist H"
                    strSql += " left join classes C on C.ClassType = 'BR' and C.ClsNum = H.BRAND"
                    strSql += " where H.custnum = :CustNum "
                Case 4  'opposite order from the api
                    strSql = "select distinct h.PHNo, ifnull(C.ClsName, 'None') as ClsName, ( h.PHNo || ':' || ifnull(C.ClsName, 'None') ) as Display "
                    strSql += " from custhist H"
                    strSql += " left join classes C on C.ClassType = 'IH' and C.ClsNum = H.PHNO"
                    strSql += " where H.custnum = :CustNum "

                Case Else
                    Return True
            End Select
            ' Display is sorted as text, so "10:..." comes before "9:...".
            strSql = strSql + " ORDER BY Display "

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                com.CommandText = strSql
                ' The customer number is trimmed so stray spaces in the selected order's value do
                ' not stop the match against the number taken from the file name.
                com.Parameters.AddWithValue(":CustNum", StrCustNum.Trim)
                dr = com.ExecuteReader()
                mdtFilter1.Load(dr)
                AddToLog(" Loaded: " & mdtFilter1.Rows.Count)

                com.Dispose()

            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadFilter1 " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lists the subclasses seen in the current customer's history within one category. pstrCatNum
    ''' is compared as given, not split at a colon, so callers must pass the bare code such as "12"
    ''' rather than a Display value like "12:Paint". Names missing from classes give NULL ClsName
    ''' and NULL Display.
    ''' </summary>
    Public Function LoadFilter2(ByVal pstrCatNum As String) As Boolean
        Try
            ResetFilter2()

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand
                Dim dr As SQLiteDataReader

                Dim strSql As String
                strSql = "select distinct h.SCNo, C.ClsName, ( h.SCNo || ':' || C.ClsName ) as Display "
                strSql += " from custhist H"
                strSql += " left join classes C on C.ClassType = 'SC' and C.ClsNum = H.SCNO"
                strSql += " where H.custnum = :CustNum and H.CatNo = :CatNum "
                ' Unlike LoadFilter1, this list is ordered by the subclass code rather than by
                ' Display.
                strSql += " order by H.scNo "

                com.CommandText = strSql
                com.Parameters.AddWithValue(":CustNum", StrCustNum.Trim)
                com.Parameters.AddWithValue(":CatNum", pstrCatNum)
                dr = com.ExecuteReader()
                mdtFilter2.Load(dr)
                AddToLog(" Loaded: " & mdtFilter2.Rows.Count)

                com.Dispose()
                com = Nothing

            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadFilter2 " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' These initializers read the selected order once, when the object is built. An instance
    ''' created before an order is chosen keeps the old customer and order until the properties are
    ''' set.
    ''' </summary>
    Private mstrCustNum As String = ObjSettings.ObjSelOrder.StrCustNum
    Private mintOrderID As Integer = ObjSettings.ObjSelOrder.IntOrderID
    Public Property StrCustNum() As String
        Get
            Return mstrCustNum
        End Get
        Set(ByVal value As String)
            mstrCustNum = value
        End Set
    End Property
    Public Property IntOrderID() As Integer
        Get
            Return mintOrderID
        End Get
        Set(ByVal value As Integer)
            mintOrderID = value
        End Set
    End Property

    Private mintFilterBy2 As Integer
    Private mstrFilterBy2 As String
    Private mstrSortBy2 As String
    Private mblnSortDesc As Boolean = False
    ''' <summary>
    ''' Loads the current customer's history for the order screen, joined to items and prices, with
    ''' up to two optional filters and a sort. Each filter value may be a Display string from the
    ''' filter lists; only the code before the first colon is used. A blank or Nothing value leaves
    ''' that filter off. The results replace Dt, and the arguments are kept in the member fields.
    ''' </summary>
    Public Function LoadHistory(ByVal pintFilterBy As Integer, ByVal pstrFilterBy As String, ByVal pintFilterBy2 As Integer _
                                , ByVal pstrFilterBy2 As String _
                                , ByVal pstrSortBy As String, ByVal pblnSortDesc As Boolean) As Boolean

        Try
            ResetDT()
            mintFilterBy = pintFilterBy
            mstrFilterBy = pstrFilterBy
            mintFilterBy2 = pintFilterBy2
            mstrFilterBy2 = pstrFilterBy2
            mstrSortBy = pstrSortBy
            mblnSortDesc = pblnSortDesc


            Dim strFilterBy As String = ""
            Try
                ' "12:Paint" gives "12", and a value without a colon is used whole. A Nothing
                ' argument throws on Split and is turned into an empty string by the catch.
                strFilterBy = pstrFilterBy.Split(":")(0)
            Catch ex As Exception
                strFilterBy = ""
            End Try

            Dim strFilterBy2 As String = ""
            Try
                strFilterBy2 = pstrFilterBy2.Split(":")(0)
            Catch ex As Exception
                strFilterBy2 = ""
            End Try

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand
                Dim dr As SQLiteDataReader

                Dim strSql As String

                strSql = " SELECT H.CustNum as CustNum "
                ' Qty is the quantity already on the current order for this item and unit. An
                ' order line stored with unit 0 matches when the history unit equals the item's
                ' standard selling unit. SQLite takes the first row if several lines match, and
                ' ifnull gives 0 when none do. The order ID is written into the SQL text rather
                ' than bound.
                strSql += ", ifnull((Select L.qty from orderlines L where L.OrderID = " & IntOrderID.ToString & " and L.ItemNum = H.ITEMNO and (L.Unit = H.unit or (L.unit =0 and H.unit = I.StdSell))),0) as Qty "

                ' Units 1 to 4 pick the item's UM1 to UM4; any other unit value shows the literal
                ' 'UM'.
                strSql += ", H.ITEMNO as ItemNo, (case H.UNIT when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.UM4 else 'UM' end ) as UM "
                strSql += ", I.SSUQOH as SSUQOH, H.MINQTY as MinQty, h.MAXQTY as MaxQty, H.AVGQTY as AvgQty "
                ' The price column follows the history unit, so unit 3 reads P.U3Price. A customer
                ' with no price row gets 0.0 through ifnull.
                strSql += ", ifnull((case H.UNIT when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0.0 end ),0.0) as Price "
                strSql += ", ifnull(P.U1Retail,0.0) as Retail "

                strSql += ", I.Item as Item, H.UNIT as Unit, I.StdSell as StdSell "
                strSql += " FROM CustHist H "
                ' The inner join drops history rows whose warehouse and item pair has no Items
                ' row. Price is a left join, so rows stay even without a customer price.
                strSql += " Join Items I on (I.Whse = H.WHSE and I.ItemNum = H.ITEMNO) "
                strSql += " Left Join Price P on (P.CustNum = H.CUSTNUM and P.ItemNum = H.ITEMNO ) "
                strSql += " WHERE H.CustNum = :CustNum "
                com.Parameters.AddWithValue(":CustNum", StrCustNum.Trim)
                ' The filter tests Items columns (CatNum, SCNum, PCNum, Brand, PHNum), while
                ' LoadFilter1 built its list from the CustHist columns; the two must hold the same
                ' codes for a choice to match.
                If strFilterBy.Trim.Length > 0 Then
                    Select Case pintFilterBy
                        Case 1
                            strSql += " and I.CatNum = :Filter1 "
                        Case 2
                            strSql += " and I.SCNum = :Filter1 "
                        Case 3
                            strSql += " and I.PCNum = :Filter1 "
                        Case 5
                            strSql += " and I.Brand = :Filter1 "
                        Case 4
                            strSql += " and I.PHNum = :Filter1 "
                    End Select
                    com.Parameters.AddWithValue(":Filter1", strFilterBy)
                End If
                ' The second filter is ANDed with the first and uses the same numbering, so
                ' picking category then subclass narrows the rows twice.
                If strFilterBy2.Trim.Length > 0 Then
                    Select Case pintFilterBy2
                        Case 1
                            strSql += " and I.CatNum = :Filter2 "
                        Case 2
                            strSql += " and I.SCNum = :Filter2 "
                        Case 3
                            strSql += " and I.PCNum = :Filter2 "
                        Case 5
                            strSql += " and I.Brand = :Filter2 "
                        Case 4
                            strSql += " and I.PHNum = :Filter2 "
                    End Select
                    com.Parameters.AddWithValue(":Filter2", strFilterBy2)
                End If

                ' "Item" and "ItemNo" get H.Unit as a tie-breaker in the same direction; e.g.
                ' descending item gives " ORDER BY I.Item DESC, H.Unit DESC ". Any other value is
                ' quoted as an identifier by QuoteSortColumn.
                Dim strDesc As String = If(mblnSortDesc, " DESC", "")
                Select Case mstrSortBy
                    Case "Item"
                        strSql += " ORDER BY I.Item" & strDesc & ", H.Unit" & strDesc & " "
                    Case "ItemNo"
                        strSql += " ORDER BY H.ItemNo" & strDesc & ", H.Unit" & strDesc & " "
                    Case Else
                        ' A result alias can be named directly: "MaxQty" becomes ORDER BY
                        ' "MaxQty".
                        strSql = strSql + " ORDER BY " & QuoteSortColumn(mstrSortBy) & strDesc
                End Select

                com.CommandText = strSql
                dr = com.ExecuteReader()
                ' The reader fills the new table created by ResetDT, so Dt holds only this query's
                ' rows.
                mdt.Load(dr)
                AddToLog(" Loaded: " & mdt.Rows.Count)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHistory " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the same history columns as the filtered overload, but with no filters. It does not
    ''' touch the stored filter fields. Price and Retail are not wrapped in ifnull here, so items
    ''' with no price row come back as DBNull rather than 0.0, and display code must allow for that.
    ''' </summary>
    Public Function LoadHistory(ByVal pstrSortBy As String, ByVal pblnSortDesc As Boolean) As Boolean
        Try
            ResetDT()
            mstrSortBy = pstrSortBy
            mblnSortDesc = pblnSortDesc

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand
                Dim dr As SQLiteDataReader

                Dim strSql As String
                strSql = " SELECT H.CustNum as CustNum "
                ' The quantity subquery matches the order line by item and unit, treating a unit-0
                ' line as the item's standard selling unit; no match yields 0.
                strSql += ", ifnull((Select L.qty from orderlines L where L.OrderID = " & IntOrderID.ToString & " and L.ItemNum = H.ITEMNO and (L.Unit = H.unit or (L.unit =0 and H.unit = I.StdSell))),0) as Qty "

                strSql += ", H.ITEMNO as ItemNo, (case H.UNIT when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.UM4 else 'UM' end ) as UM "
                strSql += ", I.SSUQOH as SSUQOH, H.MINQTY as MinQty, h.MAXQTY as MaxQty, H.AVGQTY as AvgQty "
                ' Without ifnull, the CASE returns NULL when the left-joined price row is missing;
                ' only an unknown unit gives 0.
                strSql += ", (case H.UNIT when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0 end ) as Price "
                strSql += ", P.U1Retail as Retail "

                strSql += ", I.Item as Item, H.UNIT as Unit, I.StdSell as StdSell "
                strSql += " FROM CustHist H "
                strSql += " Join Items I on (I.Whse = H.WHSE and I.ItemNum = H.ITEMNO) "
                strSql += " Left Join Price P on (P.CustNum = H.CUSTNUM and P.ItemNum = H.ITEMNO ) "
                strSql += " WHERE H.CustNum = :CustNum "
                com.Parameters.AddWithValue(":CustNum", StrCustNum.Trim)
                Dim strDesc As String = If(mblnSortDesc, " DESC", "")
                Select Case mstrSortBy
                    Case "Item"
                        strSql += " ORDER BY I.Item" & strDesc & ", H.Unit" & strDesc & " "
                    Case "ItemNo"
                        strSql += " ORDER BY H.ItemNo" & strDesc & ", H.Unit" & strDesc & " "
                    Case Else
                        strSql = strSql + " ORDER BY " & QuoteSortColumn(mstrSortBy) & strDesc
                End Select

                com.CommandText = strSql
                dr = com.ExecuteReader()
                mdt.Load(dr)
                AddToLog(" Loaded: " & mdt.Rows.Count)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHistory " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads a wider history row for the selected order: scaled quantities, per-unit prices and
    ''' on-order quantities, and the item's own columns. Rows are limited to the warehouse of
    ''' ObjSettings.ObjSelOrder. The per-unit quantity subqueries read the order ID from
    ''' ObjSettings.ObjSelOrder at call time, not from the IntOrderID property. Filters and sorting
    ''' work as in LoadHistory.
    ''' </summary>
    Public Function LoadHistoryV2(ByVal pintFilterBy As Integer, ByVal pstrFilterBy As String, ByVal pintFilterBy2 As Integer _
                                , ByVal pstrFilterBy2 As String _
                                , ByVal pstrSortBy As String, ByVal pblnSortDesc As Boolean) As Boolean

        Try
            ResetDT()
            mintFilterBy = pintFilterBy
            mstrFilterBy = pstrFilterBy
            mintFilterBy2 = pintFilterBy2
            mstrFilterBy2 = pstrFilterBy2
            mstrSortBy = pstrSortBy
            mblnSortDesc = pblnSortDesc


            Dim strFilterBy As String = ""
            Try
                ' Only the code before the first colon filters; "5:Hardware" becomes "5".
                strFilterBy = pstrFilterBy.Split(":")(0)
            Catch ex As Exception
                strFilterBy = ""
            End Try

            Dim strFilterBy2 As String = ""
            Try
                strFilterBy2 = pstrFilterBy2.Split(":")(0)
            Catch ex As Exception
                strFilterBy2 = ""
            End Try

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand
                Dim dr As SQLiteDataReader

                Dim strSql As String

                strSql = "Select H.CustNum as CustNum, I.Item, H.LastPurch "

                strSql += ", H.UNIT as Unit, (case H.UNIT when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.UM4 else 'UM' end ) as UM "
                ' Each quantity is scaled by TotInv and divided by 13.0, then rounded to two
                ' places. Min 3 with TotInv 5 gives 15/13.0 = 1.1538, shown as 1.15. The 13.0
                ' makes SQLite divide as real numbers; with integers on both sides the fraction
                ' would be dropped.
                strSql += ", round(cast(H.MINQTY*H.TotInv/13.0 as double),2) as MinQty "
                strSql += ", round(cast(H.MaxQTY*H.TotInv/13.0 as double),2) as MaxQty "
                strSql += ", round(cast(H.AvgQTY*H.TotInv/13.0 as double),2) as AvgQty "
                ' Price follows the history unit and is rounded to two places. SSPrice follows the
                ' item's standard selling unit and is not rounded.
                strSql += ", round(ifNull((case H.Unit when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0 end),0),2) as Price"
                strSql += ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0.0 end),0.0) as SSPrice"
                ' U1Price is filled only when the item's U1SS flag is 'Y', otherwise 0.0; U2Price
                ' to U4Price follow the same rule with their own flags.
                strSql += ", ifNull(P.U1Retail,0.0) as Retail, I.RtlPak, ifNull((case I.U1SS when 'Y' then P.U1Price else 0.0 end),0.0) as U1Price "

                ' U1Qty sums every line on the order for this item in unit 1, plus unit-0 lines
                ' when StdSell is 1. Lines of 2 in unit 1 and 3 in unit 0 with StdSell 1 give 5.
                strSql += ", ifNull((Select sum(L1.qty) from orderlines L1 where L1.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L1.itemnum =I.itemnum and (L1.unit = 1 or (L1.unit =0 and I.StdSell=1)) ),0) as U1Qty "
                strSql += ", ifNull((case I.U2SS when 'Y' then P.U2Price else 0.0 end),0.0) as U2Price "
                strSql += ", ifNull((Select sum(L2.qty) from orderlines L2 where L2.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L2.itemnum =I.itemnum and (L2.unit = 2 or (L2.unit =0 and I.StdSell=2)) ),0) as U2Qty "
                strSql += ", ifNull((case I.U3SS when 'Y' then P.U3Price else 0.0 end),0.0) as U3Price "
                strSql += ", ifNull((Select sum(L3.qty) from orderlines L3 where L3.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L3.itemnum =I.itemnum and (L3.unit = 3 or (L3.unit =0 and I.StdSell=3)) ),0) as U3Qty "
                strSql += ", ifNull((case I.U4SS when 'Y' then P.U4Price else 0.0 end),0.0) as U4Price "
                strSql += ", ifNull((Select sum(L4.qty) from orderlines L4 where L4.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L4.itemnum =I.itemnum and (L4.unit = 4 or (L4.unit =0 and I.StdSell=4)) ),0) as U4Qty "

                strSql += ", I.Whse,I.ItemNum,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4"
                strSql += ", I.U4SS,I.QM4,I.UPC4,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand"
                strSql += ", I.PHNum"

                strSql += " FROM CustHist H "
                strSql += " Join Items I on (I.Whse = H.WHSE and I.ItemNum = H.ITEMNO) "
                strSql += " Left Join Price P on (P.CustNum = H.CUSTNUM and P.ItemNum = H.ITEMNO ) "
                strSql += " WHERE H.CustNum = :CustNum "
                ' The warehouse is bound from the selected order, so history for the same item in
                ' other warehouses is left out.
                strSql += " AND I.Whse = :Whse "
                com.Parameters.AddWithValue(":CustNum", StrCustNum.Trim)
                com.Parameters.AddWithValue(":Whse", ObjSettings.ObjSelOrder.StrWhse)

                ' The filter types map to the same Items columns as in LoadHistory: 1 CatNum, 2
                ' SCNum, 3 PCNum, 4 PHNum, 5 Brand.
                If strFilterBy.Trim.Length > 0 Then
                    Select Case pintFilterBy
                        Case 1
                            strSql += " and I.CatNum = :Filter1 "
                        Case 2
                            strSql += " and I.SCNum = :Filter1 "
                        Case 3
                            strSql += " and I.PCNum = :Filter1 "
                        Case 5
                            strSql += " and I.Brand = :Filter1 "
                        Case 4
                            strSql += " and I.PHNum = :Filter1 "
                    End Select
                    com.Parameters.AddWithValue(":Filter1", strFilterBy)
                End If
                If strFilterBy2.Trim.Length > 0 Then
                    Select Case pintFilterBy2
                        Case 1
                            strSql += " and I.CatNum = :Filter2 "
                        Case 2
                            strSql += " and I.SCNum = :Filter2 "
                        Case 3
                            strSql += " and I.PCNum = :Filter2 "
                        Case 5
                            strSql += " and I.Brand = :Filter2 "
                        Case 4
                            strSql += " and I.PHNum = :Filter2 "
                    End Select
                    com.Parameters.AddWithValue(":Filter2", strFilterBy2)
                End If

                ' Sorting by "Item" or "ItemNo" adds H.Unit as a second key; other names are
                ' quoted and used as given.
                Dim strDesc As String = If(mblnSortDesc, " DESC", "")
                Select Case mstrSortBy
                    Case "Item"
                        strSql += " ORDER BY I.Item" & strDesc & ", H.Unit" & strDesc & " "
                    Case "ItemNo"
                        strSql += " ORDER BY H.ItemNo" & strDesc & ", H.Unit" & strDesc & " "
                    Case Else
                        strSql = strSql + " ORDER BY " & QuoteSortColumn(mstrSortBy) & strDesc
                End Select

                com.CommandText = strSql
                dr = com.ExecuteReader()
                mdt.Load(dr)
                AddToLog(" Loaded: " & mdt.Rows.Count)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHistory " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the same wide row as the filtered LoadHistoryV2, limited to the selected order's
    ''' warehouse, with no filters applied. The stored filter fields keep their previous values.
    ''' </summary>
    Public Function LoadHistoryV2(ByVal pstrSortBy As String, ByVal pblnSortDesc As Boolean) As Boolean
        Try
            ResetDT()
            mstrSortBy = pstrSortBy
            mblnSortDesc = pblnSortDesc

            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand
                Dim dr As SQLiteDataReader

                Dim strSql As String

                strSql = "Select H.CustNum as CustNum, I.Item, H.LastPurch "

                strSql += ", H.UNIT as Unit, (case H.UNIT when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.UM4 else 'UM' end ) as UM "
                ' Worked example: MaxQty 4 with TotInv 13 gives 4*13/13.0 = 4.0.
                strSql += ", round(cast(H.MINQTY*H.TotInv/13.0 as double),2) as MinQty "
                strSql += ", round(cast(H.MaxQTY*H.TotInv/13.0 as double),2) as MaxQty "
                strSql += ", round(cast(H.AvgQTY*H.TotInv/13.0 as double),2) as AvgQty "
                strSql += ", round(ifNull((case H.Unit when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0 end),0),2) as Price"
                strSql += ", ifNull((case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else 0.0 end),0.0) as SSPrice"
                strSql += ", ifNull(P.U1Retail,0.0) as Retail, I.RtlPak, ifNull((case I.U1SS when 'Y' then P.U1Price else 0.0 end),0.0) as U1Price "

                ' Per-unit quantities come from ObjSettings.ObjSelOrder's order ID; if IntOrderID
                ' has been set to something else, these columns and the Qty logic elsewhere read
                ' different orders.
                strSql += ", ifNull((Select sum(L1.qty) from orderlines L1 where L1.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L1.itemnum =I.itemnum and (L1.unit = 1 or (L1.unit =0 and I.StdSell=1)) ),0) as U1Qty "
                strSql += ", ifNull((case I.U2SS when 'Y' then P.U2Price else 0.0 end),0.0) as U2Price "
                strSql += ", ifNull((Select sum(L2.qty) from orderlines L2 where L2.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L2.itemnum =I.itemnum and (L2.unit = 2 or (L2.unit =0 and I.StdSell=2)) ),0) as U2Qty "
                strSql += ", ifNull((case I.U3SS when 'Y' then P.U3Price else 0.0 end),0.0) as U3Price "
                strSql += ", ifNull((Select sum(L3.qty) from orderlines L3 where L3.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L3.itemnum =I.itemnum and (L3.unit = 3 or (L3.unit =0 and I.StdSell=3)) ),0) as U3Qty "
                strSql += ", ifNull((case I.U4SS when 'Y' then P.U4Price else 0.0 end),0.0) as U4Price "
                strSql += ", ifNull((Select sum(L4.qty) from orderlines L4 where L4.orderid = " & ObjSettings.ObjSelOrder.IntOrderID.ToString & " and L4.itemnum =I.itemnum and (L4.unit = 4 or (L4.unit =0 and I.StdSell=4)) ),0) as U4Qty "

                strSql += ", I.Whse,I.ItemNum,I.UM1,I.U1SS,I.QM1,I.UPC1,I.UM2,I.U2SS,I.QM2,I.UPC2,I.UM3,I.U3SS,I.QM3,I.UPC3,I.UM4"
                strSql += ", I.U4SS,I.QM4,I.UPC4,I.GuReturn,I.SubItem,I.Status,I.StdSell,I.SSUQOH,I.CatNum,I.SCNum,I.PCNum,I.brand"
                strSql += ", I.PHNum"

                strSql += " FROM CustHist H "
                strSql += " Join Items I on (I.Whse = H.WHSE and I.ItemNum = H.ITEMNO) "
                strSql += " Left Join Price P on (P.CustNum = H.CUSTNUM and P.ItemNum = H.ITEMNO ) "
                strSql += " WHERE H.CustNum = :CustNum "
                strSql += " AND I.Whse = :Whse "
                com.Parameters.AddWithValue(":CustNum", StrCustNum.Trim)
                com.Parameters.AddWithValue(":Whse", ObjSettings.ObjSelOrder.StrWhse)
                Dim strDesc As String = If(mblnSortDesc, " DESC", "")
                Select Case mstrSortBy
                    Case "Item"
                        strSql += " ORDER BY I.Item" & strDesc & ", H.Unit" & strDesc & " "
                    Case "ItemNo"
                        strSql += " ORDER BY H.ItemNo" & strDesc & ", H.Unit" & strDesc & " "
                    Case Else
                        strSql = strSql + " ORDER BY " & QuoteSortColumn(mstrSortBy) & strDesc
                End Select

                com.CommandText = strSql
                dr = com.ExecuteReader()
                mdt.Load(dr)
                AddToLog(" Loaded: " & mdt.Rows.Count)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadHistory " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends one line to the current order at the next line number. The order ID, line number and
    ''' quantity are written into the SQL text, while the item number and unit are bound as
    ''' parameters. The quantity lands inside quotes, so 5 is inserted as the literal '5'.
    ''' </summary>
    Public Function InsertItemLine(ByVal pstrItemNum As String, ByVal pstrUnit As String, ByVal pintQty As Integer) As Boolean
        Try
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim strSql As String
                strSql = "Select max(LineNum) from orderlines WHERE OrderID = " & IntOrderID.ToString
                com.CommandText = strSql
                Dim intLine As Integer
                Try
                    ' For an order with no lines, max returns NULL. Converting that to Integer
                    ' throws, and the bare Catch starts numbering at 1.
                    intLine = com.ExecuteScalar
                    intLine = intLine + 1
                Catch
                    intLine = 1
                End Try

                strSql = "INSERT INTO orderlines (OrderID,LineNum,ItemNum,Qty,Unit) Values (:ID,:LN,:IN,':Q',:U) "
                strSql = strSql.Replace(":ID", IntOrderID.ToString)
                ' intLine is turned into text implicitly by Replace; ":LN" does not overlap ":ID"
                ' or ":IN", so each replace touches only its own marker.
                strSql = strSql.Replace(":LN", intLine)
                com.Parameters.AddWithValue(":IN", pstrItemNum)
                ' The Replace runs after ":ID" and ":LN", and ":Q" appears only inside the quotes,
                ' e.g. ':Q' becomes '7'.
                strSql = strSql.Replace(":Q", pintQty.ToString)
                com.Parameters.AddWithValue(":U", pstrUnit)
                com.CommandText = strSql
                com.ExecuteNonQuery()

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : InsertItemLine " & mstrError)
            Return False
        End Try
    End Function

    Public Function UpdateItemLine(ByVal pstrItemNum As String, ByVal pstrUnit As String, ByVal pintQty As Integer) As Boolean
        Try
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim strSql As String
                ' Updates every line on the order with this item and unit. A line stored with unit
                ' 0 is matched by the item's standard selling unit, as the history counts it.
                ' Returns True even when x is 0.
                strSql = "Update orderlines set qty = " & pintQty.ToString & " WHERE OrderID = " & IntOrderID.ToString & " and ItemNum = :ItemNum and (Unit = :Unit or (Unit = 0 and :Unit in (Select StdSell from Items where ItemNum = :ItemNum)))"
                com.CommandText = strSql
                ' :ItemNum appears twice in the statement but is bound once; both places receive
                ' the same value.
                com.Parameters.AddWithValue(":ItemNum", pstrItemNum)
                com.Parameters.AddWithValue(":Unit", pstrUnit)

                Dim x As Integer = com.ExecuteNonQuery()

                AddToLog(" result: " & x)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : UpdateItemLine " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every line on the current order for this item and unit, using the same unit-0 rule
    ''' as UpdateItemLine. It returns True when nothing matched, and the row count goes only to the
    ''' log.
    ''' </summary>
    Public Function DeleteItemLine(ByVal pstrItemNum As String, ByVal pstrUnit As String) As Boolean
        Try
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim strSql As String
                ' The order ID is written into the text while item and unit are bound; a line
                ' stored with unit 0 is removed when the requested unit is the item's StdSell.
                strSql = "Delete from orderlines WHERE OrderID = " & IntOrderID.ToString & " and ItemNum = :ItemNum and (Unit = :Unit or (Unit = 0 and :Unit in (Select StdSell from Items where ItemNum = :ItemNum)))"
                com.CommandText = strSql
                com.Parameters.AddWithValue(":ItemNum", pstrItemNum)
                com.Parameters.AddWithValue(":Unit", pstrUnit)
                Dim x As Integer = com.ExecuteNonQuery()

                AddToLog(" result: " & x)

                com.Dispose()
                com = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DeleteItemLine " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes history rows, for all customers, whose item number is absent from Items in every
    ''' warehouse. An item that exists in any warehouse keeps all its rows. If Items held a NULL
    ''' itemnum, NOT IN would match nothing and no rows would be deleted.
    ''' </summary>
    Public Function DeleteDiscontinuedItems() As Boolean
        Try
            Using conMaster As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                conMaster.Open()
                Dim com As SQLiteCommand
                com = conMaster.CreateCommand

                Dim strSql As String
                strSql = "delete from custhist where itemno in (select distinct itemNo from custhist where ITEMNO not in (select itemnum from items))"
                com.CommandText = strSql
                Dim x As Integer = com.ExecuteNonQuery()

                AddToLog(" result: " & x)

                com.Dispose()

            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DeleteDiscontinuedItems " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wraps each dot-separated part of a sort name as a quoted identifier, doubling any embedded
    ''' double quote. "I.Item" becomes "I"."Item", and spaces around the dots are trimmed away.
    ''' </summary>
    Private Function QuoteSortColumn(ByVal pstrSortBy As String) As String
        Dim strParts() As String = pstrSortBy.Trim.Split("."c)
        For i As Integer = 0 To strParts.Length - 1
            strParts(i) = """" & strParts(i).Trim.Replace("""", """""") & """"
        Next
        Return String.Join(".", strParts)
    End Function

    ''' <summary>
    ''' Has the signature of an AppDomain.UnhandledException handler and shows the exception's
    ''' message in a message box. If the thrown object is not an Exception, the DirectCast throws,
    ''' and the empty Catch swallows that so the handler itself never raises.
    ''' </summary>
    Private Shared Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Try
            MessageBox.Show(DirectCast(e.ExceptionObject, Exception).Message)
        Catch
        End Try

    End Sub

End Class
