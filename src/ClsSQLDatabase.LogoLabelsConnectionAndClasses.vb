' Builds and reads the SQLite data behind label layouts and product classes. Two methods write a
' complete label version, which is one LabelVersions row plus its LabelVersionData rows, inside a
' single transaction. They link the rows through the new row id. Connection-string properties
' point every call at the database file named in the settings, and each method opens and disposes
' its own connection. The Classes table is dropped and recreated by ClearClasses. It is read into
' a cached DataTable by LoadClassesFromDB, and filled from a JSON or fixed-width file by
' LoadClassesFromFile.
Imports System.Data.SQLite
Imports NorleNo.modDEPGlobals
Imports NorleNo.modFileDialogs
Imports System.Data.Common
Imports Newtonsoft.Json
Imports System.IO
Imports C1.Win.C1FlexGrid

Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Creates the "DO RSL With Logo" version of type RSL for the given sheet and writes nine field
    ''' rows to it, Loc 1 to 9. It returns True once they are committed, or False with mstrError
    ''' set. The width argument is accepted but not read by this code.
    ''' </summary>
    Public Function AddRSLWithLogo(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        Dim strSQL As String
        Dim strTypeName As String = "RSL"
        Dim strDescription As String = "DO RSL With Logo"
        Dim intVersionID As Integer
        Dim strFont As String = "Arial"
        Dim strColor As String = "Black"
        Dim strBold As String = "N"
        Dim intCurrLoc As Integer = 0
        Try
            ' Each call opens its own connection from StrConn and disposes it on exit, so no open
            ' connection outlives the method.
            Using objConn As New SQLiteConnection(StrConn)
                objConn.Open()
                Using objCmd As SQLiteCommand = objConn.CreateCommand
                    ' An SQLite transaction covers the whole connection, so every command run on
                    ' this connection before Commit belongs to it. Either the version and all its
                    ' rows are stored, or none of them are.
                    Using objTrans As SQLiteTransaction = objConn.BeginTransaction
                        With objCmd
                            Try
                                ' Placeholders are filled by plain text replacement. :S is a bare
                                ' number, while ':T' and ':N' sit inside quotes and become string
                                ' literals. Any text put into a quoted slot must not contain a
                                ' single quote, or the SQL literal would end early.
                                strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                                strSQL = strSQL.Replace(":S", pintSheetID)
                                strSQL = strSQL.Replace(":T", strTypeName)
                                strSQL = strSQL.Replace(":N", strDescription)
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' last_insert_rowid is tied to the connection, so it must run here
                                ' on the same connection, before any other insert. Otherwise it
                                ' would not return the LabelVersions row just added, and the
                                ' detail rows would point at the wrong VersionID.
                                .CommandText = "SELECT last_insert_rowid()"
                                intVersionID = CInt(.ExecuteScalar)

                                ' The detail template is filled in two stages. The values shared
                                ' by every row (VersionID, font and bold flag) go in first, and
                                ' the per-row tokens are replaced later. For example, with
                                ' VersionID 12 the first row becomes VALUES (12, 'Item#-CDREAN8',
                                ' 1, 8, 9, 'Arial', 8, 'Black', 70, 20, 'N', 'L').
                                strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) " &
                                        "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                                strSQL = strSQL.Replace(":ID", intVersionID)
                                strSQL = strSQL.Replace(":FNT", strFont)
                                strSQL = strSQL.Replace(":B", strBold)
                                ' The partly filled template is kept so each row starts again from
                                ' unreplaced per-row tokens. Reusing strSQL directly would find no
                                ' tokens left after the first row.
                                Dim strSQLBase As String = strSQL

                                strSQL = strSQLBase
                                ' intCurrLoc numbers the rows 1, 2, 3 and so on in insert order.
                                ' That number is what each row stores as Loc.
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 8)
                                strSQL = strSQL.Replace(":X", 8)
                                strSQL = strSQL.Replace(":Y", 9)
                                strSQL = strSQL.Replace(":W", 70)
                                strSQL = strSQL.Replace(":H", 20)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item Description")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 6)
                                strSQL = strSQL.Replace(":X", 7)
                                strSQL = strSQL.Replace(":Y", 40)
                                strSQL = strSQL.Replace(":W", 132)
                                strSQL = strSQL.Replace(":H", 8)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 6)
                                strSQL = strSQL.Replace(":X", 80)
                                strSQL = strSQL.Replace(":Y", 18)
                                strSQL = strSQL.Replace(":W", 50)
                                strSQL = strSQL.Replace(":H", 8)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' This row stores the same field as Loc 1 at the same position,
                                ' but with width 90 instead of 70, so the version holds two rows
                                ' for that field.
                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 8)
                                strSQL = strSQL.Replace(":X", 8)
                                strSQL = strSQL.Replace(":Y", 9)
                                strSQL = strSQL.Replace(":W", 90)
                                strSQL = strSQL.Replace(":H", 20)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item#-FirstFour")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 7)
                                strSQL = strSQL.Replace(":X", 17)
                                strSQL = strSQL.Replace(":Y", 27)
                                strSQL = strSQL.Replace(":W", 30)
                                strSQL = strSQL.Replace(":H", 9)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item#-LastFour")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 7)
                                strSQL = strSQL.Replace(":X", 50)
                                strSQL = strSQL.Replace(":Y", 27)
                                strSQL = strSQL.Replace(":W", 30)
                                strSQL = strSQL.Replace(":H", 9)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' The price row uses the largest font in this layout (25) and the
                                ' only right alignment, 'R'. All other rows are left aligned.
                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Retail Price-X0")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 25)
                                strSQL = strSQL.Replace(":X", 50)
                                strSQL = strSQL.Replace(":Y", 50)
                                strSQL = strSQL.Replace(":W", 90)
                                strSQL = strSQL.Replace(":H", 32)
                                strSQL = strSQL.Replace(":A", "R")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "UPC#-AllTwelve")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 6)
                                strSQL = strSQL.Replace(":X", 80)
                                strSQL = strSQL.Replace(":Y", 8)
                                strSQL = strSQL.Replace(":W", 70)
                                strSQL = strSQL.Replace(":H", 8)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Guaranteed Return")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 7)
                                strSQL = strSQL.Replace(":X", 80)
                                strSQL = strSQL.Replace(":Y", 27)
                                strSQL = strSQL.Replace(":W", 30)
                                strSQL = strSQL.Replace(":H", 9)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' The field text contains a colon. It still survives intact,
                                ' because the later replacements look only for :FC, :FS, :X, :Y,
                                ' :W, :H and :A, and none of those appear in
                                ' "Graphic:Tag_Logo.png".
                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Graphic:Tag_Logo.png")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 8)
                                strSQL = strSQL.Replace(":X", 2)
                                strSQL = strSQL.Replace(":Y", 55)
                                strSQL = strSQL.Replace(":W", 60)
                                strSQL = strSQL.Replace(":H", 30)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' Commit is reached only after all nine inserts succeed. Any
                                ' exception before it skips to the rollback below.
                                objTrans.Commit()

                            Catch ex As Exception
                                ' Rolling back here discards the version row as well, so a failed
                                ' call leaves no half-built version. The method returns False
                                ' without writing to the log.
                                mstrError = ex.Message
                                objTrans.Rollback()
                                Return False
                            End Try
                        End With
                    End Using
                End Using
            End Using
            ' Reached only after a successful commit, because the inner Catch returns False
            ' itself.
            Return True
        Catch ex As Exception
            ' Catches failures outside the inner block, such as the database failing to open or
            ' the transaction failing to start. These are logged, and the method returns False.
            mstrError = ex.Message
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the "DO RSL With Image" version of type RSL for the given sheet. It writes seven
    ''' field rows, Loc 1 to 7, using the same transaction, id lookup and template steps as
    ''' AddRSLWithLogo. The width argument is not read by this code.
    ''' </summary>
    Public Function AddRSLWithImage(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        Dim strSQL As String
        Dim strTypeName As String = "RSL"
        Dim strDescription As String = "DO RSL With Image"
        Dim intVersionID As Integer
        Dim strFont As String = "Arial"
        Dim strColor As String = "Black"
        Dim strBold As String = "N"
        Dim intCurrLoc As Integer = 0
        Try
            Using objConn As New SQLiteConnection(StrConn)
                objConn.Open()
                Using objCmd As SQLiteCommand = objConn.CreateCommand
                    Using objTrans As SQLiteTransaction = objConn.BeginTransaction
                        With objCmd
                            Try
                                ' The version header row is written first, because its row id
                                ' becomes the VersionID on every detail row below.
                                strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                                strSQL = strSQL.Replace(":S", pintSheetID)
                                strSQL = strSQL.Replace(":T", strTypeName)
                                strSQL = strSQL.Replace(":N", strDescription)
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' The id must be read before the next insert on this connection,
                                ' which would replace the last inserted row id.
                                .CommandText = "SELECT last_insert_rowid()"
                                intVersionID = CInt(.ExecuteScalar)

                                strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) " &
                                        "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                                strSQL = strSQL.Replace(":ID", intVersionID)
                                strSQL = strSQL.Replace(":FNT", strFont)
                                strSQL = strSQL.Replace(":B", strBold)
                                ' The shared values are fixed once here, and each block below
                                ' copies this base before filling its own tokens.
                                Dim strSQLBase As String = strSQL

                                ' Loc 1 is a 45 by 45 graphic area placed at the top-left corner,
                                ' position (2, 2).
                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Graphic-UPC1")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 8)
                                strSQL = strSQL.Replace(":X", 2)
                                strSQL = strSQL.Replace(":Y", 2)
                                strSQL = strSQL.Replace(":W", 45)
                                strSQL = strSQL.Replace(":H", 45)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' The price field is right aligned with font size 20, and it
                                ' shares the top row (Y = 2) with the graphic.
                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Retail Price-$")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 20)
                                strSQL = strSQL.Replace(":X", 70)
                                strSQL = strSQL.Replace(":Y", 2)
                                strSQL = strSQL.Replace(":W", 70)
                                strSQL = strSQL.Replace(":H", 25)
                                strSQL = strSQL.Replace(":A", "R")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item Description")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 6)
                                strSQL = strSQL.Replace(":X", 2)
                                strSQL = strSQL.Replace(":Y", 50)
                                strSQL = strSQL.Replace(":W", 225)
                                strSQL = strSQL.Replace(":H", 8)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "UPC-Unit1")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 6)
                                strSQL = strSQL.Replace(":X", 2)
                                strSQL = strSQL.Replace(":Y", 60)
                                strSQL = strSQL.Replace(":W", 60)
                                strSQL = strSQL.Replace(":H", 8)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item Number")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 8)
                                strSQL = strSQL.Replace(":X", 100)
                                strSQL = strSQL.Replace(":Y", 60)
                                strSQL = strSQL.Replace(":W", 60)
                                strSQL = strSQL.Replace(":H", 11)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' This row and the Item Description row both use width 225, the
                                ' widest value in this layout, starting at X of 1 and 2.
                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Item#-MSIPlessey")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 7)
                                strSQL = strSQL.Replace(":X", 1)
                                strSQL = strSQL.Replace(":Y", 70)
                                strSQL = strSQL.Replace(":W", 225)
                                strSQL = strSQL.Replace(":H", 10)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                strSQL = strSQLBase
                                intCurrLoc += 1
                                strSQL = strSQL.Replace(":L", intCurrLoc)
                                strSQL = strSQL.Replace(":FLD", "Print Date-MM/YY")
                                strSQL = strSQL.Replace(":FC", strColor)
                                strSQL = strSQL.Replace(":FS", 7)
                                strSQL = strSQL.Replace(":X", 100)
                                strSQL = strSQL.Replace(":Y", 70)
                                strSQL = strSQL.Replace(":W", 30)
                                strSQL = strSQL.Replace(":H", 9)
                                strSQL = strSQL.Replace(":A", "L")
                                .CommandText = strSQL
                                .ExecuteNonQuery()

                                ' All seven rows become visible together only at this commit.
                                objTrans.Commit()

                            Catch ex As Exception
                                ' Rolls back every insert made so far, including the LabelVersions
                                ' header, before returning False.
                                mstrError = ex.Message
                                objTrans.Rollback()
                                Return False
                            End Try
                        End With
                    End Using
                End Using
            End Using
            ' Returns True only when the inner block committed, since its failure path has already
            ' returned.
            Return True
        Catch ex As Exception
            ' Only errors outside the transaction block are logged here, with the method name.
            mstrError = ex.Message
            AddToLog(" *** : AddRSLWithImage " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the string on every read from the current settings path, so a changed database path
    ''' applies to the next connection opened. New=False means the provider should open an existing
    ''' file rather than create one. The read also stores the string in mstrConn.
    ''' </summary>
    Public ReadOnly Property StrConn As String
        Get
            mstrConn = "Data Source=" & ObjSettings.StrDBPathFile & ";Version=3;Pooling=True;Max Pool Size=100;New=False;"
            Return mstrConn
        End Get
    End Property

    ''' <summary>
    ''' Same as StrConn except for New=True, which tells the provider to create the database file.
    ''' This read also overwrites mstrConn.
    ''' </summary>
    Public ReadOnly Property StrConnNew As String
        Get
            mstrConn = "Data Source=" & ObjSettings.StrDBPathFile & ";Version=3;Pooling=True;Max Pool Size=100;New=True;"
            Return mstrConn
        End Get
    End Property

    ''' <summary>
    ''' Creates a shared connection on first use only, and does not open it. Its connection string
    ''' is taken once, so later changes to the settings path do not reach this object.
    ''' </summary>
    Public ReadOnly Property ObjConn As SQLiteConnection
        Get
            If mobjConn Is Nothing Then
                mobjConn = New SQLiteConnection(StrConn)
            End If
            Return mobjConn
        End Get
    End Property

    ''' <summary>
    ''' Returns how many rows the named table holds. It returns 0 for an empty table and -1 when the
    ''' query fails, for example when the table does not exist. Callers must therefore test for a
    ''' value of at least 0, not for True.
    ''' </summary>
    Public Function DoesTableExist(ByVal pstrTableName) As Integer
        Dim intResult As Integer = -1
        Dim strSQL As String
        Dim dtRows = New DataTable

        Try
            Using objConn As New SQLiteConnection(StrConn)
                objConn.Open()
                Using objCmd As SQLiteCommand = objConn.CreateCommand
                    ' The table name is joined straight into the SQL, so the argument must be a
                    ' plain table name.
                    strSQL = "SELECT * FROM " & pstrTableName
                    objCmd.CommandText = strSQL
                    Using objdr As SQLiteDataReader = objCmd.ExecuteReader
                        Try
                            ' Errors while loading rows are swallowed. The count below then
                            ' reflects only the rows loaded before the failure, and the method
                            ' does not return -1 in that case.
                            dtRows.Load(objdr)
                        Catch e As Exception
                        End Try
                        intResult = dtRows.Rows.Count
                        AddToLog(pstrTableName & " Loaded: " & intResult)
                    End Using
                End Using
                dtRows = Nothing
            End Using
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DoesTableExist: " & pstrTableName & ": " & mstrError)
            ' Failures to open the database or to run the SELECT land here, and only these yield
            ' -1.
            intResult = -1
        End Try
        Return intResult
    End Function

    ''' <summary>
    ''' The getter never returns Nothing. If the cache was never set, or was set to Nothing, it
    ''' creates and keeps an empty table with no columns.
    ''' </summary>
    Public Property DtClasses As DataTable
        Get
            If mdtClasses Is Nothing Then
                mdtClasses = New DataTable
            End If
            Return mdtClasses
        End Get
        Set(ByVal value As DataTable)
            mdtClasses = value
        End Set
    End Property

    ''' <summary>
    ''' Reads through DtClasses, so it returns 0 when nothing has been loaded. Any error also yields
    ''' 0, with the message kept in mstrError.
    ''' </summary>
    Public ReadOnly Property IntClassCount As Integer
        Get
            Try
                Return DtClasses.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Empties the cached table, then drops and recreates the Classes table in three separate
    ''' steps. Failures in the first two steps are only logged, so a missing table on a first run
    ''' does not stop the recreate. A failure to create is the only error that makes the method
    ''' return False.
    ''' </summary>
    Public Function ClearClasses() As Boolean
        Try
            Dim strSQL As String


            Try
                ' The cached table is replaced with a new empty one that has no columns, so
                ' IntClassCount reads 0 until classes are loaded again.
                If Not mdtClasses Is Nothing Then
                    mdtClasses = Nothing
                End If
                'Clear local data table
                mdtClasses = New DataTable
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't clear local data table :" & mstrError)
            End Try

            Try
                ' Each stage uses its own short-lived connection, and no transaction links the
                ' drop and the create.
                Using objConn = New SQLiteConnection(StrConn)
                    objConn.Open()
                    Using objcmd As SQLiteCommand = objConn.CreateCommand
                        ' If the table does not exist this statement throws, which is logged and
                        ' ignored so the create still runs.
                        strSQL = "DROP Table Classes "
                        objcmd.CommandText = strSQL
                        objcmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't clear data table :" & mstrError)
            End Try

            Try
                Using objConn = New SQLiteConnection(StrConn)
                    objConn.Open()
                    Using objcmd As SQLiteCommand = objConn.CreateCommand
                        ' SQLite compares table names without regard to case, so CLASSES here is
                        ' the same table that the other methods query as Classes. The declared
                        ' VARCHAR lengths are not enforced by SQLite.
                        strSQL = "CREATE TABLE CLASSES (ClassType VARCHAR(2)  NOT NULL,ClsNum vARCHAR(6)  NOT NULL,ClsName vARCHAR(35)  NOT NULL)"
                        objcmd.CommandText = strSQL
                        objcmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                ' Rethrowing sends the failure to the outer Catch, which logs it and returns
                ' False. The failures of the first two stages never reach it.
                Throw New Exception(" *** : Couldn't create data table :" & mstrError)
            End Try

            ' Returns True even if the drop stage failed, as long as the table was created.
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the cached class table with the full contents of the Classes table, sorted by
    ''' ClassType and then ClsName. It returns False and logs the error if the query fails, leaving
    ''' the cache empty or only partly filled.
    ''' </summary>
    Public Function LoadClassesFromDB() As Boolean
        Dim strSQL As String

        Try
            If Not mdtClasses Is Nothing Then
                mdtClasses = Nothing
            End If
            mdtClasses = New DataTable

            ' Setting DataTable Properties
            For intIndex As Integer = 0 To 2
                ' Adds three named columns before loading, so the table has them in a fixed order.
                ' Load then fills those columns from reader columns of the same name.
                mdtClasses.Columns.Add(strClassDTColumn(intIndex))
            Next
            ' Fill the Datatable
            Using objConn As New SQLiteConnection(StrConn)
                objConn.Open()

                Using objCmd As SQLiteCommand = objConn.CreateCommand
                    ' The sort order is set here, so the rows in DtClasses arrive grouped by
                    ' ClassType and sorted by ClsName within each group.
                    strSQL = "SELECT * FROM Classes ORDER BY ClassType, ClsName "
                    objCmd.CommandText = strSQL
                    Using objdr As SQLiteDataReader = objCmd.ExecuteReader
                        ' The log records the loaded row count, which is 0 when the table exists
                        ' but is empty.
                        mdtClasses.Load(objdr)
                        AddToLog(" Classes Loaded: " & mdtClasses.Rows.Count)
                    End Using
                End Using
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadClassesFromDB " & mstrError)
            Return False
        End Try
    End Function


    ' Added to read files either JSON (data file) or DAT (fixed width ASCII file)
    Public Function LoadClassesFromFile(pstrPathFile As String) As Boolean


        ' Picks the input format from the path. The JSON loader is tried first, and the
        ' fixed-width loaders are used when the path is not JSON or when JSON loading fails.
        Try
            ' The test ignores case and matches ".JS" anywhere after the first character, so both
            ' ".json" and ".JS" count. A path that begins with ".JS" at index 0 does not count.
            If pstrPathFile.ToUpper.IndexOf(".JS") > 0 Then
                If InternalLoadClassesFromJsonFile(pstrPathFile) Then
                    Return True
                Else
                    ' If JSON loading fails, the method falls back to a file with the same name
                    ' and a .DAT extension. For example, C:\x\classes.json becomes
                    ' C:\x\classes.DAT.
                    pstrPathFile = Path.ChangeExtension(pstrPathFile, ".DAT")
                End If
            End If

            Dim blnResult As Boolean

            ' The five loaders all read the same file in turn.
            blnResult = InternalLoadCatsFromFile(pstrPathFile)
            ' VB's And evaluates both sides, so every loader runs even after an earlier one fails.
            ' blnResult stays True only if all five succeed. For example, if the first returns
            ' False, the other four still run, but the result is False.
            blnResult = InternalLoadSCsFromFile(pstrPathFile) And blnResult
            blnResult = InternalLoadPCsFromFile(pstrPathFile) And blnResult
            blnResult = InternalLoadBRsFromFile(pstrPathFile) And blnResult
            blnResult = InternalLoadPHsFromFile(pstrPathFile) And blnResult

            ' Indexes are built only when all five loads succeeded, and a failure to build them
            ' also makes the method return False.
            If blnResult Then
                ' Create Indexes for performance during searches
                blnResult = CreateClassIndexes()
            End If

            ' Returns True only after every loader and the index build have all succeeded.
            Return blnResult
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadClassesFromFile " & mstrError)
            Return False
        End Try
    End Function


End Class
