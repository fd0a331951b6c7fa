' Creates three predefined label layouts in a SQLite database, one per public function. Each
' function writes one LabelVersions header row and then one LabelVersionData row for each field
' that the layout prints. The header's new row id is read back on the same connection and stamped
' into every data row as VersionID. Each function builds its SQL by filling colon-prefixed
' placeholders in a text template with String.Replace. All inserts for one layout run in a single
' transaction, so either the header and all its field rows are stored together or none are.
' Failure text goes to mstrError.
Imports System.Data.SQLite

Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Adds the "DO RSL 1-UP 2 by 1.125" layout with seven fields for the given sheet and returns
    ''' True once they are committed. On any failure it returns False and leaves the message in
    ''' mstrError.
    ''' </summary>
    Public Function AddRSL1UP2by1pt125(pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean

        Dim cmd As SQLiteCommand
        Dim txn As SQLiteTransaction
        Dim strSQL As String

        ' These header values go into the Type and Name columns. The Name is what tells this
        ' layout apart from the other two; all three functions use the same Type.
        Dim strLabelVersionType As String = "RSL" : Dim strDescr As String = "DO RSL 1-UP 2 by 1.125"
        Dim intLabelVersionID As Integer
        ' Every field row of this layout shares the font name and bold flag. strFontColor is the
        ' default colour, which one row overrides.
        Dim strFontName As String = "Arial" : Dim strFontColor As String = "Black" : Dim strFontBold As String = "N"
        ' intLocation is incremented before each field insert, so the rows get Loc values 1, 2, 3
        ' and so on, in the order the blocks appear below.
        Dim intLocation As Integer = 0

        Try

            ' Each call opens its own connection from StrConn. The Using block closes it on every
            ' exit path, including the early Return False inside the inner Try.
            Using cnn As New SQLiteConnection(Me.StrConn)

                cnn.Open()

                cmd = cnn.CreateCommand
                ' The command is created before the transaction and is never given txn. SQLite
                ' transactions cover the whole connection, so every statement run through cmd is
                ' still inside txn until Commit or Rollback.
                txn = cnn.BeginTransaction

                Using txn

                    Try

                        ' Text placeholders are already wrapped in single quotes in the template,
                        ' so the substituted values become SQL string literals. The :S sheet id is
                        ' left bare as a number.
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        ' pintSheetID is an Integer passed to String.Replace, so it is converted
                        ' implicitly to its decimal text. For example, sheet 12 makes the VALUES
                        ' list read "(12, 'RSL','DO RSL 1-UP 2 by 1.125')".
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strLabelVersionType)
                        strSQL = strSQL.Replace(":N", strDescr)

                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' last_insert_rowid() returns the row id of the most recent successful
                        ' insert on this connection. That is why it must run immediately after the
                        ' header insert and on the same cnn.
                        cmd.CommandText = "SELECT last_insert_rowid()"
                        ' ExecuteScalar returns an Object holding SQLite's 64-bit row id.
                        ' Assigning it to an Integer converts it implicitly.
                        intLabelVersionID = cmd.ExecuteScalar

                        ' One template serves every field row. Numeric columns use bare
                        ' placeholders and text columns use quoted ones, matching the header
                        ' template's convention.
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"

                        ' The version id, font name and bold flag are the same for every row, so
                        ' they are filled in once before the template is saved. The per-field
                        ' placeholders (:L, :FLD, :FC, :FS, :X, :Y, :W, :H, :A) stay open.
                        strSQL = strSQL.Replace(":ID", intLabelVersionID)
                        strSQL = strSQL.Replace(":FNT", strFontName)
                        strSQL = strSQL.Replace(":B", strFontBold)

                        Dim strTemp As String

                        ' strTemp keeps this partly filled template. Each field block starts from
                        ' it again, because Replace on an already-filled string would find no
                        ' placeholders left.
                        strTemp = strSQL

                        '*** Item Description
                        strSQL = strTemp
                        ' Worked example: if the header got id 42, this block produces "VALUES
                        ' (42, 'Item Description', 1, 5, 5, 'Arial', 6, 'Black', 134, 8, 'N', 'L'
                        ' )". That row is at X 5, Y 5, spans 134 wide by 8 high, uses font size 6
                        ' and is left aligned.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 5)
                        strSQL = strSQL.Replace(":Y", 5)
                        strSQL = strSQL.Replace(":W", 134)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-CDREAN8
                        strSQL = strTemp
                        ' The template is reset and Loc advances to 2. The block pattern is always
                        ' reset, increment, replace every open placeholder, then execute.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        strSQL = strSQL.Replace(":Y", 20)
                        strSQL = strSQL.Replace(":W", 70)
                        strSQL = strSQL.Replace(":H", 25)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-FirstFour
                        strSQL = strTemp
                        ' This row and the Item#-LastFour row below share Y 40 and width 30. This
                        ' one runs from X 10 to 40 and the next starts at X 45, so they sit side
                        ' by side with a 5-unit gap.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-FirstFour")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", 10)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-LastFour
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-LastFour")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", 45)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** RetailPrice-X0
                        strSQL = strTemp
                        ' This is the only row in this layout with a colour other than
                        ' strFontColor (Red) and with right alignment ("R"). Its right edge lands
                        ' at X 80 + 50 = 130.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Retail Price-X0")
                        strSQL = strSQL.Replace(":FC", "Red")
                        strSQL = strSQL.Replace(":FS", 15)
                        strSQL = strSQL.Replace(":X", 80)
                        strSQL = strSQL.Replace(":Y", 33)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 19)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** UPC#-AllTwelve
                        strSQL = strTemp
                        ' UPC#-AllTwelve shares X 80 with the price but sits higher, at Y 20, with
                        ' a smaller font.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "UPC#-AllTwelve")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 80)
                        strSQL = strSQL.Replace(":Y", 20)
                        strSQL = strSQL.Replace(":W", 70)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** JALRANIA GRAPHIC
                        strSQL = strTemp
                        ' The field value itself contains ":L". It is safe only because :L is
                        ' replaced before :FLD. If those two lines were swapped, the ":L" inside
                        ' "Graphic:LogoJALRANIA.jpg" would become the location number.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Graphic:LogoJALRANIA.jpg")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 20)
                        strSQL = strSQL.Replace(":Y", 60)
                        strSQL = strSQL.Replace(":W", 100)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' Commit makes the header and all seven field rows visible together.
                        ' Nothing above is persisted if execution stops before this line.
                        txn.Commit()

                    Catch ex As Exception
                        ' An error in any insert, or in reading the row id, rolls back the header
                        ' too, so no LabelVersions row is left without its field rows. This path
                        ' sets mstrError but does not write to the log.
                        Me.mstrError = ex.Message
                        txn.Rollback()
                        Return False

                    End Try

                End Using

                ' Normal path only: the Using block has already disposed txn after Commit, and the
                ' command is released before the connection closes.
                txn.Dispose()

                cmd.Dispose()
                cmd = Nothing

            End Using

            ' Only reached when the inner Try completed and committed, since the inner Catch
            ' returns before this line.
            Return True

        Catch ex As Exception
            ' This catch handles failures outside the inner Try, such as opening the connection or
            ' beginning the transaction. It records the message and also writes it to the log
            ' through AddToLog.
            Me.mstrError = ex.Message
            AddToLog(" *** : AddRSLVersion1 " + Me.mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds "RSL Version 1" using the same header, row id and template steps as the function above.
    ''' It writes eight fields with different sizes and positions, all in the default black font. It
    ''' returns True after commit, or False with mstrError set.
    ''' </summary>
    Public Function AddRSLVersion1(pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean

        Dim cmd As SQLiteCommand
        Dim txn As SQLiteTransaction
        Dim strSQL As String

        Dim strLabelVersionType As String = "RSL" : Dim strDescr As String = "RSL Version 1"
        Dim intLabelVersionID As Integer
        Dim strFontName As String = "Arial" : Dim strFontColor As String = "Black" : Dim strFontBold As String = "N"
        Dim intLocation As Integer = 0

        Try

            Using cnn As New SQLiteConnection(Me.StrConn)

                cnn.Open()

                cmd = cnn.CreateCommand
                txn = cnn.BeginTransaction

                Using txn

                    Try

                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        ' The sheet id is inserted as text into the numeric slot, exactly as in
                        ' the other two functions.
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strLabelVersionType)
                        strSQL = strSQL.Replace(":N", strDescr)

                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "SELECT last_insert_rowid()"
                        ' The new LabelVersions id links each of the eight rows below to this
                        ' header.
                        intLabelVersionID = cmd.ExecuteScalar

                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"

                        strSQL = strSQL.Replace(":ID", intLabelVersionID)
                        strSQL = strSQL.Replace(":FNT", strFontName)
                        strSQL = strSQL.Replace(":B", strFontBold)

                        Dim strTemp As String

                        ' As above, strTemp is the base for every field block, so each block must
                        ' begin by resetting strSQL to it.
                        strTemp = strSQL

                        '*** Item Description
                        strSQL = strTemp
                        intLocation += 1
                        ' Loc 1 of 8. In this layout the Item Description sits at X 3, Y 3, width
                        ' 120, height 9, font size 7.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Retail Pack Description
                        strSQL = strTemp
                        intLocation += 1
                        ' Retail Pack Description takes Loc 2 here, ahead of the item-number
                        ' fields, so its Loc differs from its position in AddRSLVersion2.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-CDREAN8
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        strSQL = strSQL.Replace(":Y", 23)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-FirstFour
                        strSQL = strTemp
                        intLocation += 1
                        ' The two four-digit item-number parts again share a row at Y 40. The
                        ' first spans X 7 to 37 and the second starts at X 45.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-FirstFour")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 7)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-LastFour
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-LastFour")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 45)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Retail Price
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        ' Retail Price is right aligned ("R") and ends at X 75 + 50 = 125. The
                        ' Print Date and UPC-Unit1 rows below start at X 76 and stack under it at
                        ' Y 27 and Y 35.
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 10)
                        strSQL = strSQL.Replace(":X", 75)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 13)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Print Date
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Print Date")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 27)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** UPC-Unit1
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "UPC-Unit1")
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 35)
                        strSQL = strSQL.Replace(":W", 60)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' All eight rows and the header are committed as one unit.
                        txn.Commit()

                    Catch ex As Exception
                        Me.mstrError = ex.Message
                        ' Rollback discards the header insert along with any field rows already
                        ' executed in this call.
                        txn.Rollback()
                        Return False

                    End Try

                End Using

                txn.Dispose()

                cmd.Dispose()
                cmd = Nothing

            End Using

            Return True

        Catch ex As Exception
            Me.mstrError = ex.Message
            ' The outer catch logs under this function's name and returns False, as in the
            ' function above.
            AddToLog(" *** : AddRSLVersion1 " + Me.mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds "RSL Version 2" with seven fields. Unlike the other two functions, it fixes the font
    ''' colour in the saved template, so every row is black and no block can change it.
    ''' </summary>
    Public Function AddRSLVersion2(pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean

        Dim cmd As SQLiteCommand
        Dim txn As SQLiteTransaction
        Dim strSQL As String

        Dim strLabelVersionType As String = "RSL" : Dim strDescr As String = "RSL Version 2"
        Dim intLabelVersionID As Integer
        ' intValue1 and intValue2 supply X and Y only for the first field row (both 3). Every
        ' later row uses literal coordinates.
        Dim intValue1 As Integer = 3
        Dim intValue2 As Integer = 3
        Dim strFontName As String = "Arial" : Dim strFontColor As String = "Black" : Dim strFontBold As String = "N"
        ' strAlign is used only by the Item Description row; the other rows pass "L" directly.
        Dim strAlign As String = "L"
        Dim intLocation As Integer = 0

        Try

            Using cnn As New SQLiteConnection(Me.StrConn)

                cnn.Open()

                cmd = cnn.CreateCommand
                txn = cnn.BeginTransaction

                Using txn

                    Try

                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strLabelVersionType)
                        strSQL = strSQL.Replace(":N", strDescr)

                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "SELECT last_insert_rowid()"
                        intLabelVersionID = cmd.ExecuteScalar

                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"

                        strSQL = strSQL.Replace(":ID", intLabelVersionID)
                        strSQL = strSQL.Replace(":FNT", strFontName)
                        ' :FC is filled here, before strTemp is saved, which is why none of the
                        ' field blocks below replace :FC. Changing one row's colour would need :FC
                        ' to be left open in the template instead.
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":B", strFontBold)

                        Dim strTemp As String

                        strTemp = strSQL

                        '*** Item Description
                        intLocation += 1
                        ' This first block does not reset strSQL from strTemp because strSQL still
                        ' equals the freshly saved template. Any statement added between the save
                        ' and this block must keep that true.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", intValue1)
                        strSQL = strSQL.Replace(":Y", intValue2)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-CDREAN8
                        strSQL = strTemp
                        ' Later blocks reset from strTemp as usual. Loc goes to 2 here.
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        strSQL = strSQL.Replace(":Y", 23)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-FirstFour
                        strSQL = strTemp
                        intLocation += 1
                        ' FirstFour and LastFour match AddRSLVersion1's sizes and positions: Y 40,
                        ' width 30, height 11, at X 7 and X 45.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-FirstFour")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 7)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Item#-LastFour
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Item#-LastFour")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 45)
                        strSQL = strSQL.Replace(":Y", 40)
                        strSQL = strSQL.Replace(":W", 30)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** Retail Pack Description
                        strSQL = strTemp
                        intLocation += 1
                        ' In this layout the pack description moves to the right-hand column at X
                        ' 76, Y 20. It takes Loc 5.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 20)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** UM-Unit2
                        strSQL = strTemp
                        intLocation += 1
                        ' UM-Unit2 runs from X 76 to 96 at Y 30, and QM-Unit2 below starts exactly
                        ' at X 96. Widening this field would make the two overlap.
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "UM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 30)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        '*** QM-Unit2
                        strSQL = strTemp
                        intLocation += 1
                        strSQL = strSQL.Replace(":L", intLocation)
                        strSQL = strSQL.Replace(":FLD", "QM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 96)
                        strSQL = strSQL.Replace(":Y", 30)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()

                        ' Commits the header and its seven rows together.
                        txn.Commit()

                    Catch ex As Exception
                        ' As in the other functions, the inner failure path sets mstrError and
                        ' rolls back without logging.
                        Me.mstrError = ex.Message
                        txn.Rollback()
                        Return False

                    End Try

                End Using

                txn.Dispose()

                cmd.Dispose()
                cmd = Nothing

            End Using

            Return True

        Catch ex As Exception
            Me.mstrError = ex.Message
            ' Only errors raised outside the inner Try reach here and are logged under this
            ' function's name.
            AddToLog(" *** : AddRSLVersion2 " + Me.mstrError)
            Return False
        End Try

    End Function


End Class
