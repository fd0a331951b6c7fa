' Seeds the label database with page layouts. One routine stores a label sheet's page, margin and
' grid sizes and hands back its new row id. Two public routines each register a fixed RSL print
' version for a given sheet id, along with the placement of every field on it. Each routine opens
' its own SQLite connection from StrConn, runs its inserts inside one transaction and reads new
' ids with last_insert_rowid on that same connection. The caller's sheet id goes into
' LabelVersions.SheetID and each new version id into its LabelVersionData rows, which links the
' three tables. Failures return False and leave the message in mstrError.
Imports System.Data.SQLite
Imports System.Globalization
Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Inserts one LabelSheets row built from the sheet object and, on success, writes the new row
    ''' id back into pobj.IntSheetID. It returns True only after the commit, and False with
    ''' mstrError set on any exception.
    ''' </summary>
    Private Function AddDefaultLabelSheet(ByVal pobj As ClsSELTAVOLabelSheet) As Boolean

        Try
            Dim strInsertSQL As String
            ' The connection lasts only for this call; last_insert_rowid below must be read before
            ' it closes, because that value belongs to the connection that did the insert.
            Using conn As New SQLite.SQLiteConnection(Me.StrConn)
                conn.Open()
                Using cmd As SQLiteCommand = conn.CreateCommand
                    ' Commands on this connection run inside this transaction; if Commit is never
                    ' reached, disposing the transaction rolls the insert back, so a failure
                    ' leaves no half-written sheet.
                    Using trans As SQLiteTransaction = conn.BeginTransaction()
                        Using trans
                            ' Every placeholder starts with a colon. :N and :D remain as bound
                            ' parameters, while the numeric ones are swapped out of the text
                            ' below, so no placeholder name may be a prefix of another or a
                            ' Replace would clip the longer one.
                            strInsertSQL = "INSERT INTO LabelSheets (Name, Description, PHInches, PWInches, PMTopInches, PMBotInches, PMLeftInches, PMRightInches, PageRows, PageColumns, LabWInches, LabHInches, ColSpacing, RowSpacing) "
                            strInsertSQL &= " VALUES (:N,:D,:PH,:PW,:PT,:PB,:PL,:PR,:ROWS,:COLS,:LW,:LH,:CS,:RS ); "
                            Try
                                ' Name and description are trimmed and bound by value, so quotes
                                ' or colons in them do not alter the statement text; if StrName or
                                ' StrDescription is Nothing, the ToString call throws and the
                                ' method returns False.
                                cmd.Parameters.AddWithValue(":N", pobj.StrName.ToString.Trim)
                                cmd.Parameters.AddWithValue(":D", pobj.StrDescription.ToString.Trim)
                                ' Numbers are written into the SQL text with invariant-culture
                                ' formatting rather than bound as parameters.
                                strInsertSQL = strInsertSQL.Replace(":PH", pobj.SngPgHeight.ToString(CultureInfo.InvariantCulture))
                                ' Invariant culture keeps a period as the decimal mark: a width of
                                ' 8.5 is written 8.5 even where the user's culture would give 8,5,
                                ' which SQL would read as two separate values.
                                strInsertSQL = strInsertSQL.Replace(":PW", pobj.SngPgWidth.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":PT", pobj.SngMarTop.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":PB", pobj.SngMarBottom.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":PL", pobj.SngMarLeft.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":PR", pobj.SngMarRight.ToString(CultureInfo.InvariantCulture))
                                ' Row and column counts are whole numbers converted implicitly to
                                ' text, so culture does not change their digits.
                                strInsertSQL = strInsertSQL.Replace(":ROWS", (pobj.IntRows))
                                strInsertSQL = strInsertSQL.Replace(":COLS", (pobj.IntCols))
                                strInsertSQL = strInsertSQL.Replace(":LW", pobj.SngLabWidth.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":LH", pobj.SngLabHeight.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":CS", pobj.SngColSpace.ToString(CultureInfo.InvariantCulture))
                                strInsertSQL = strInsertSQL.Replace(":RS", pobj.SngRowSpace.ToString(CultureInfo.InvariantCulture))
                                ' By this point only :N and :D are left in the text, matching the
                                ' two parameters bound above.
                                cmd.CommandText = strInsertSQL
                                cmd.ExecuteNonQuery()
                                ' The bindings are removed so that the follow-up SELECT runs as a
                                ' plain statement on the same command object.
                                cmd.Parameters.Clear()
                                cmd.CommandText = "SELECT last_insert_rowid()"
                                ' last_insert_rowid gives the id SQLite assigned to the row just
                                ' inserted on this connection; ExecuteScalar's result is converted
                                ' implicitly to the type of IntSheetID.
                                pobj.IntSheetID = cmd.ExecuteScalar()
                                trans.Commit()
                                Return True
                            Catch ex As Exception
                                ' Failures inside the transaction set mstrError and return False
                                ' without reaching the log call below; the uncommitted transaction
                                ' is rolled back when the Using blocks dispose it.
                                mstrError = ex.Message()
                                Return False
                            End Try
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Catches errors outside the inner block, such as a bad connection string or a failed
            ' Open, and logs them with a *** prefix.
            mstrError = ex.Message()
            AddToLog("*** " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Registers the fixed print version DO RSL 1-UP 1 by 2 for sheet pintSheetID. It writes one
    ''' LabelVersions row, then nine LabelVersionData rows, all in one transaction, and returns True
    ''' only once they have been committed.
    ''' </summary>
    Public Function AddRSL1UP1by2(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        Dim strCmd As String
        ' Type and name are fixed, and nothing here checks for an existing version, so each call
        ' creates another version with the same name.
        Dim strVerType As String = "RSL"
        Dim strVerName As String = "DO RSL 1-UP 1 by 2"
        Dim intVerID As Integer
        Dim strFont As String = "Arial"
        Dim strColor As String = "Black"
        Dim strBold As String = "N"
        ' intLoc numbers the field rows in insertion order; it is incremented before each use, so
        ' the first row gets Loc 1.
        Dim intLoc As Integer = 0
        Try
            Using conn As New SQLiteConnection(Me.StrConn)
                conn.Open()
                Using cmd As SQLiteCommand = conn.CreateCommand
                    Using trans As SQLiteTransaction = conn.BeginTransaction()
                        Using trans
                            Try
                                'Create a Print Version for these labels
                                strCmd = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                                ' Values are spliced into the SQL text. :T and :N sit inside
                                ' single quotes in the template, so the type and name become
                                ' string literals and must not themselves contain a single quote.
                                strCmd = strCmd.Replace(":S", pintSheetID)
                                strCmd = strCmd.Replace(":T", strVerType)
                                strCmd = strCmd.Replace(":N", strVerName)
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                ' The new LabelVersions id is read on the same connection and
                                ' becomes the VersionID of every field row below.
                                cmd.CommandText = "SELECT last_insert_rowid()"
                                intVerID = cmd.ExecuteScalar
                                'Create the version Data
                                strCmd = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) " _
                                    & "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                                ' The parts shared by every field row are filled in once: version
                                ' id, Arial font and bold flag N.
                                strCmd = strCmd.Replace(":ID", (intVerID))
                                strCmd = strCmd.Replace(":FNT", strFont)
                                strCmd = strCmd.Replace(":B", strBold)
                                ' strClear keeps this partly filled template, and each field row
                                ' restarts from it so that one row's values never carry over into
                                ' the next.
                                Dim strClear As String = strCmd
                                strCmd = strClear
                                ' :L is replaced before :FLD, so a colon inside a field value is
                                ' never mistaken for the Loc placeholder.
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Item#-CDREAN8")
                                strCmd = strCmd.Replace(":FC", strColor)
                                ' Integer arguments to Replace are converted implicitly to text.
                                ' This item-number row, for example, gets font size 8, X 10, Y 6
                                ' and a 75 by 20 box.
                                strCmd = strCmd.Replace(":FS", 8)
                                strCmd = strCmd.Replace(":X", 10)
                                strCmd = strCmd.Replace(":Y", 6)
                                strCmd = strCmd.Replace(":W", 75)
                                strCmd = strCmd.Replace(":H", 20)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Item Description")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 6)
                                strCmd = strCmd.Replace(":X", 8)
                                strCmd = strCmd.Replace(":Y", 35)
                                strCmd = strCmd.Replace(":W", 132)
                                strCmd = strCmd.Replace(":H", 8)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Retail Pack Description")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 6)
                                strCmd = strCmd.Replace(":X", 80)
                                strCmd = strCmd.Replace(":Y", 13)
                                strCmd = strCmd.Replace(":W", 50)
                                strCmd = strCmd.Replace(":H", 8)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                ' FirstFour and LastFour share Y 24 and width 30 and sit at X 15
                                ' and X 45, so the second starts exactly one width after the
                                ' first.
                                strCmd = strCmd.Replace(":FLD", "Item#-FirstFour")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 7)
                                strCmd = strCmd.Replace(":X", 15)
                                strCmd = strCmd.Replace(":Y", 24)
                                strCmd = strCmd.Replace(":W", 30)
                                strCmd = strCmd.Replace(":H", 9)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Item#-LastFour")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 7)
                                strCmd = strCmd.Replace(":X", 45)
                                strCmd = strCmd.Replace(":Y", 24)
                                strCmd = strCmd.Replace(":W", 30)
                                strCmd = strCmd.Replace(":H", 9)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Retail Price-X0")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 15)
                                strCmd = strCmd.Replace(":X", 85)
                                strCmd = strCmd.Replace(":Y", 48)
                                strCmd = strCmd.Replace(":W", 50)
                                strCmd = strCmd.Replace(":H", 19)
                                ' The price is the only right-aligned row in this layout and has
                                ' its largest font size, 15.
                                strCmd = strCmd.Replace(":A", "R")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "UPC-Unit1")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 6)
                                strCmd = strCmd.Replace(":X", 80)
                                strCmd = strCmd.Replace(":Y", 5)
                                strCmd = strCmd.Replace(":W", 60)
                                strCmd = strCmd.Replace(":H", 8)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()

                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Guaranteed Return")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 7)
                                strCmd = strCmd.Replace(":X", 80)
                                strCmd = strCmd.Replace(":Y", 21)
                                strCmd = strCmd.Replace(":W", 30)
                                strCmd = strCmd.Replace(":H", 9)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()

                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                ' The colon in this value is left intact because the placeholders
                                ' still to be replaced after :FLD (:FC, :FS, :X, :Y, :W, :H, :A)
                                ' do not occur in it.
                                strCmd = strCmd.Replace(":FLD", "Graphic:Tag_Logo.png")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 8)
                                strCmd = strCmd.Replace(":X", 8)
                                strCmd = strCmd.Replace(":Y", 48)
                                strCmd = strCmd.Replace(":W", 60)
                                strCmd = strCmd.Replace(":H", 20)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()

                                ' Commits the version row and all nine field rows together; an
                                ' insert that fails before this point leaves none of them stored.
                                trans.Commit()
                            Catch ex As Exception
                                mstrError = ex.Message
                                ' Rollback is explicit here, and the method returns False without
                                ' logging; only the outer handler calls AddToLog.
                                trans.Rollback()
                                Return False
                            End Try
                        End Using
                    End Using
                End Using
            End Using
            ' Reached only after a successful Commit, because every failure path inside has
            ' already returned.
            Return True
        Catch ex As Exception
            mstrError = ex.Message()
            ' Logs errors from outside the transaction block, such as failing to open the
            ' connection.
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as AddRSL1UP1by2 but registers DO RSL 1-UP 1 1/8 by 1 7/8, with seven
    ''' field rows in a different layout.
    ''' </summary>
    Public Function AddRSL1UP118by178(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        Dim strCmd As String
        Dim strVerType As String = "RSL"
        ' The name is stored exactly as written, including the double space, so anything that
        ' looks it up by name must match it.
        Dim strVerName As String = "DO RSL 1-UP 1 1/8 by  1 7/8"
        Dim intVerID As Integer
        Dim strFont As String = "Arial"
        Dim strColor As String = "Black"
        Dim strBold As String = "N"
        Dim intLoc As Integer = 0
        Try
            Using conn As New SQLiteConnection(Me.StrConn)
                conn.Open()
                Using cmd As SQLiteCommand = conn.CreateCommand
                    Using trans As SQLiteTransaction = conn.BeginTransaction()
                        Using trans
                            Try
                                'Create a Print Version for these labels
                                strCmd = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                                strCmd = strCmd.Replace(":S", pintSheetID)
                                strCmd = strCmd.Replace(":T", strVerType)
                                strCmd = strCmd.Replace(":N", strVerName)
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                cmd.CommandText = "SELECT last_insert_rowid()"
                                intVerID = cmd.ExecuteScalar
                                'Create the version Data
                                strCmd = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) " _
                                    & "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                                strCmd = strCmd.Replace(":ID", (intVerID))
                                strCmd = strCmd.Replace(":FNT", strFont)
                                strCmd = strCmd.Replace(":B", strBold)
                                ' Each of the seven rows restarts from strClear, and Loc runs from
                                ' 1 to 7.
                                Dim strClear As String = strCmd
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                ' Item Description comes first here (Loc 1, at X 15, Y 8), while
                                ' the other layout places it second; Loc follows insertion order,
                                ' not the field.
                                strCmd = strCmd.Replace(":FLD", "Item Description")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 6)
                                strCmd = strCmd.Replace(":X", 15)
                                strCmd = strCmd.Replace(":Y", 8)
                                strCmd = strCmd.Replace(":W", 132)
                                strCmd = strCmd.Replace(":H", 8)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Item#-CDREAN8")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 8)
                                strCmd = strCmd.Replace(":X", 18)
                                strCmd = strCmd.Replace(":Y", 27)
                                strCmd = strCmd.Replace(":W", 75)
                                strCmd = strCmd.Replace(":H", 20)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                ' AllEight puts the whole item number in one 30-wide box, where
                                ' the 1 by 2 layout splits it into FirstFour and LastFour.
                                strCmd = strCmd.Replace(":FLD", "Item#-AllEight")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 7)
                                strCmd = strCmd.Replace(":X", 30)
                                strCmd = strCmd.Replace(":Y", 48)
                                strCmd = strCmd.Replace(":W", 30)
                                strCmd = strCmd.Replace(":H", 9)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                ' Print Date appears only in this layout, not in the 1 by 2 one.
                                strCmd = strCmd.Replace(":FLD", "Print Date")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 6)
                                strCmd = strCmd.Replace(":X", 93)
                                strCmd = strCmd.Replace(":Y", 30)
                                strCmd = strCmd.Replace(":W", 60)
                                strCmd = strCmd.Replace(":H", 8)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "Retail Price-X0")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 15)
                                strCmd = strCmd.Replace(":X", 80)
                                strCmd = strCmd.Replace(":Y", 58)
                                strCmd = strCmd.Replace(":W", 50)
                                strCmd = strCmd.Replace(":H", 19)
                                ' As in the other layout, the price is the only right-aligned row
                                ' and uses font size 15.
                                strCmd = strCmd.Replace(":A", "R")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()
                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                strCmd = strCmd.Replace(":FLD", "UPC-Unit1")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 6)
                                strCmd = strCmd.Replace(":X", 85)
                                strCmd = strCmd.Replace(":Y", 48)
                                strCmd = strCmd.Replace(":W", 60)
                                strCmd = strCmd.Replace(":H", 8)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()

                                strCmd = strClear
                                intLoc += 1
                                strCmd = strCmd.Replace(":L", intLoc)
                                ' This value contains :L but survives because :L was already
                                ' replaced on the line above; if :FLD were replaced before :L, the
                                ' value would become Graphic7ogo.png, with 7 being this row's Loc.
                                strCmd = strCmd.Replace(":FLD", "Graphic:Logo.png")
                                strCmd = strCmd.Replace(":FC", strColor)
                                strCmd = strCmd.Replace(":FS", 8)
                                strCmd = strCmd.Replace(":X", 8)
                                strCmd = strCmd.Replace(":Y", 60)
                                strCmd = strCmd.Replace(":W", 65)
                                strCmd = strCmd.Replace(":H", 20)
                                strCmd = strCmd.Replace(":A", "L")
                                cmd.CommandText = strCmd
                                cmd.ExecuteNonQuery()

                                ' Commits the version and its seven field rows as one unit.
                                trans.Commit()
                            Catch ex As Exception
                                mstrError = ex.Message
                                ' On failure the partly written version is rolled back, and
                                ' mstrError keeps the message for the caller.
                                trans.Rollback()
                                Return False
                            End Try
                        End Using
                    End Using
                End Using
            End Using
            ' Reached only after a successful Commit, because every failure path inside has
            ' already returned.
            Return True
        Catch ex As Exception
            mstrError = ex.Message()
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            Return False
        End Try
    End Function
End Class
