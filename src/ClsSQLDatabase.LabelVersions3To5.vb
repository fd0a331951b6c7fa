' Seeds three fixed RSL label layouts into the SQLite database for a given sheet, one layout per
' method. Each method opens its own connection and starts a transaction. It inserts one
' LabelVersions header row, reads back that row's id, and then inserts one LabelVersionData row
' per printed field, giving its position, size, font and alignment. All SQL text is built by
' replacing colon-prefixed placeholders in template strings, so the order of those replacements
' and the reset of the template between rows both matter. A failure is rolled back, stored in
' mstrError, logged with the method name and returned as False; True means every row was
' committed.
Imports System.Data.SQLite

Partial Public Class ClsSQLDatabase


    ''' <summary>
    ''' Builds "RSL Version 3", a seven-field layout: two unit fields and a pack description across
    ''' the top line, then the item description, the EAN8 item field, a right-aligned price and the
    ''' item number. Nothing here looks for an existing version, so calling it twice for one sheet
    ''' adds a second header with the same name.
    ''' </summary>
    Public Function AddRSLVersion3(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean

        Dim cmd As SQLiteCommand
        Dim trnSQLite As SQLiteTransaction
        Dim strSQL As String
        Dim strLabelTypeDB As String = "RSL"
        Dim strVersionName As String = "RSL Version 3"
        Dim intVersionID As Integer
        ' intXPos, intYPos and strAlign are used only by the first detail row; later rows pass
        ' literal numbers and letters. Font, colour and bold go into the shared template once.
        Dim intXPos As Integer = 3
        Dim intYPos As Integer = 3
        Dim strFont As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"
        Dim strAlign As String = "L"
        ' Incremented before each detail insert, so the rows get Loc 1 to 7 in insert order;
        ' reordering the blocks changes which field gets which Loc.
        Dim lngLine As Integer = 0


        Try

            'open connection
            Using conn As New SQLiteConnection(Me.StrConn)
                conn.Open()

                'get command object
                cmd = conn.CreateCommand()

                ' The command was created on this same connection before the transaction began.
                ' Every insert below is committed or rolled back together, so a header without its
                ' detail rows is never left behind.
                trnSQLite = conn.BeginTransaction()

                Using (trnSQLite)
                    Try

                        'first create the version record
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        ' Worked example: with sheet 12 the three replacements give "INSERT INTO
                        ' LabelVersions ( SheetID, Type, Name) VALUES (12, 'RSL','RSL Version 3')
                        ' ". The integer is turned into text by the implicit conversion in
                        ' Replace, and :T and :N sit inside quotes so they become SQL text
                        ' literals.
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strLabelTypeDB)
                        strSQL = strSQL.Replace(":N", strVersionName)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' last_insert_rowid reports the most recent insert on this connection. It
                        ' must run right after the header insert and before any detail insert, or
                        ' it would return a detail row's id. CInt throws if the id exceeds the
                        ' Integer range, which sends control to the rollback.
                        cmd.CommandText = "SELECT last_insert_rowid()"
                        intVersionID = CInt(cmd.ExecuteScalar)

                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        ' The four values shared by every row are substituted once here. No
                        ' substituted text may contain a later placeholder such as ":L" or ":X",
                        ' because the per-row Replace calls would rewrite it as well.
                        strSQL = strSQL.Replace(":ID", intVersionID)
                        strSQL = strSQL.Replace(":FNT", strFont)
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":B", strBold)

                        ' Snapshot of the half-filled template. Each row restores strSQL from it
                        ' so the per-row placeholders are present again. Without the reset, the
                        ' second row's Replace calls would find nothing and would re-run the first
                        ' row's SQL.
                        Dim strSQLTemplate As String = strSQL

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        ' Worked example for version id 40: this block yields "... VALUES (40,
                        ' 'UM-Unit2', 1, 3, 3, 'Arial', 6, 'Black', 20, 8, 'N', 'L' )".
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "UM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", intXPos)
                        strSQL = strSQL.Replace(":Y", intYPos)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "QM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        ' Same line as the first field (Y 3), starting at X 25, just past the
                        ' first field's X 3 plus width 20 = 23.
                        strSQL = strSQL.Replace(":X", 25)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 10)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FS", 6)
                        ' The third top-line field starts at X 50, after QM-Unit2 ends at 25 + 10
                        ' = 35.
                        strSQL = strSQL.Replace(":X", 50)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FS", 7)
                        ' Starts the second line at Y 13, below the top line's Y 3 plus height 8 =
                        ' 11, and spans width 120.
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()


                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        ' Tallest field so far, height 20, occupying Y 27 to 47.
                        strSQL = strSQL.Replace(":Y", 27)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 79)
                        strSQL = strSQL.Replace(":Y", 20)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 11)
                        ' Right alignment with X 79 and width 50 places the price text against a
                        ' right edge at 129.
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item Number")
                        ' Largest font in this layout (11), placed at X 76, Y 30.
                        strSQL = strSQL.Replace(":FS", 11)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 30)
                        strSQL = strSQL.Replace(":W", 60)
                        strSQL = strSQL.Replace(":H", 14)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()


                        ' Reached only after all seven detail inserts succeed; any earlier throw
                        ' skips it and goes to the rollback.
                        trnSQLite.Commit()

                    Catch ex As Exception
                        ' Keeps the message, undoes the header and any detail rows already
                        ' inserted, then rethrows so the outer handler logs it and returns False.
                        mstrError = ex.Message
                        trnSQLite.Rollback()
                        Throw

                    End Try
                End Using

                trnSQLite.Dispose()

                ' The command is released here on the success path; the outer Using then closes
                ' the connection.
                cmd.Dispose()
                cmd = Nothing

            End Using


            ' True only after the commit above; every failure path returns False instead.
            Return True

        Catch ex As Exception
            ' Also catches failures from opening the connection or beginning the transaction,
            ' which happen before the inner rollback handler exists.
            mstrError = ex.Message
            ' Failures inside the transaction are rolled back and rethrown to this handler and the log.
            AddToLog(" *** : AddRSLVersion3 " & mstrError)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Builds "RSL Version 4", a five-field layout: the item description, the 3OF9 item field, the
    ''' item number and QM unit sharing one line, and a right-aligned price. The flow, template and
    ''' error handling are the same as in version 3.
    ''' </summary>
    Public Function AddRSLVersion4(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean

        Dim cmd As SQLiteCommand
        Dim trnSQLite As SQLiteTransaction
        Dim strSQL As String
        Dim strLabelTypeDB As String = "RSL"
        Dim strVersionName As String = "RSL Version 4"
        Dim intVersionID As Integer
        Dim intXPos As Integer = 3
        Dim intYPos As Integer = 3
        Dim strFont As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"
        Dim strAlign As String = "L"
        Dim lngLine As Integer = 0

        Try

            'open connection
            Using conn As New SQLiteConnection(Me.StrConn)
                conn.Open()

                'get command object
                cmd = conn.CreateCommand()

                trnSQLite = conn.BeginTransaction()

                Using (trnSQLite)
                    Try

                        'first create the version record
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strLabelTypeDB)
                        strSQL = strSQL.Replace(":N", strVersionName)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "SELECT last_insert_rowid()"
                        intVersionID = CInt(cmd.ExecuteScalar)

                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        strSQL = strSQL.Replace(":ID", intVersionID)
                        strSQL = strSQL.Replace(":FNT", strFont)
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":B", strBold)

                        Dim strSQLTemplate As String = strSQL

                        'add new version detail
                        lngLine = lngLine + 1
                        ' No reset from strSQLTemplate before this first row, because strSQL still
                        ' equals the template at this point. A new row inserted above this block
                        ' would need the reset line.
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", intXPos)
                        strSQL = strSQL.Replace(":Y", intYPos)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item#-3OF9")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        ' Band from Y 20 to 40 (height 20); the next two fields start at Y 40,
                        ' directly beneath it.
                        strSQL = strSQL.Replace(":Y", 20)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item Number")
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 60)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "QM-Unit2")
                        strSQL = strSQL.Replace(":FS", 7)
                        ' Shares line Y 40 with the item number, starting at X 60.
                        strSQL = strSQL.Replace(":X", 60)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        ' Price uses font 10, height 13 and right alignment; with X 75 and width
                        ' 50 its right edge is at 125.
                        strSQL = strSQL.Replace(":FS", 10)
                        strSQL = strSQL.Replace(":X", 75)
                        strSQL = strSQL.Replace(":Y", 37)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 13)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' Commits all five detail rows and the header together.
                        trnSQLite.Commit()

                    Catch ex As Exception
                        ' Same rollback-and-rethrow path as version 3, so a partly written version
                        ' 4 never persists.
                        mstrError = ex.Message
                        trnSQLite.Rollback()
                        Throw

                    End Try
                End Using

                trnSQLite.Dispose()

                cmd.Dispose()
                cmd = Nothing

            End Using


            ' True only after a successful commit.
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ' The method name in the log text identifies which layout failed.
            AddToLog(" *** : AddRSLVersion4 " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds "RSL Version 5", a seven-field layout that splits the item number into first-four and
    ''' last-four fields side by side. It also uses a larger right-aligned price (font 12) and adds
    ''' a UPC unit field. The flow, template and error handling match versions 3 and 4.
    ''' </summary>
    Public Function AddRSLVersion5(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean

        Dim cmd As SQLiteCommand
        Dim trnSQLite As SQLiteTransaction
        Dim strSQL As String
        Dim strLabelTypeDB As String = "RSL"
        Dim strVersionName As String = "RSL Version 5"
        Dim intVersionID As Integer
        Dim intXPos As Integer = 3
        Dim intYPos As Integer = 3
        Dim strFont As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"
        Dim strAlign As String = "L"
        Dim lngLine As Integer = 0

        Try

            'open connection
            Using conn As New SQLiteConnection(Me.StrConn)
                conn.Open()

                'get command object
                cmd = conn.CreateCommand()

                trnSQLite = conn.BeginTransaction()

                Using (trnSQLite)
                    Try

                        'first create the version record
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strLabelTypeDB)
                        strSQL = strSQL.Replace(":N", strVersionName)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "SELECT last_insert_rowid()"
                        intVersionID = CInt(cmd.ExecuteScalar)

                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        strSQL = strSQL.Replace(":ID", intVersionID)
                        strSQL = strSQL.Replace(":FNT", strFont)
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":B", strBold)

                        Dim strSQLTemplate As String = strSQL

                        'add new version detail
                        lngLine = lngLine + 1
                        ' First row again relies on strSQL still being the unmodified template,
                        ' with no reset line before it.
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", intXPos)
                        strSQL = strSQL.Replace(":Y", intYPos)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FS", 6)
                        ' Second line at Y 13, under the item description at Y 3 with height 9.
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        ' Band from Y 23 to 43 (height 20), beside the price column that starts at
                        ' X 79.
                        strSQL = strSQL.Replace(":Y", 23)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'New items
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item#-FirstFour")
                        strSQL = strSQL.Replace(":FS", 8)
                        ' FirstFour and LastFour share Y 40. FirstFour spans X 7 to 37 (width 30)
                        ' and LastFour starts at X 45, leaving a gap of 8.
                        strSQL = strSQL.Replace(":X", 7)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Item#-LastFour")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 45)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        ' Largest font in all three layouts, 12, with height 15 and a right edge
                        ' at 79 + 50 = 129.
                        strSQL = strSQL.Replace(":FS", 12)
                        strSQL = strSQL.Replace(":X", 79)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        'add new version detail
                        strSQL = strSQLTemplate
                        lngLine = lngLine + 1
                        strSQL = strSQL.Replace(":L", lngLine)
                        strSQL = strSQL.Replace(":FLD", "UPC-Unit1")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 76)
                        ' Placed at Y 35, below the price band, which runs from Y 13 to 28.
                        strSQL = strSQL.Replace(":Y", 35)
                        strSQL = strSQL.Replace(":W", 60)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' Header and all seven detail rows become visible together here.
                        trnSQLite.Commit()

                    Catch ex As Exception
                        ' Rolls back every insert made so far, then rethrows to the outer handler.
                        mstrError = ex.Message
                        trnSQLite.Rollback()
                        Throw

                    End Try
                End Using

                trnSQLite.Dispose()

                cmd.Dispose()
                cmd = Nothing

            End Using


            ' True only after a successful commit.
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            ' Logs with this method's name, then reports failure as False.
            AddToLog(" *** : AddRSLVersion5 " & mstrError)
            Return False
        End Try

    End Function


End Class
