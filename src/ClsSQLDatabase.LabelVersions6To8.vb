' Seeds three fixed label layouts for a sheet. Each layout is one header row in LabelVersions plus
' a set of field rows in LabelVersionData, and each is written through SQLite inside its own
' transaction. Each function inserts the header and reads back its row ID with last_insert_rowid
' on the same connection. It then puts that ID into a SQL template whose shared font, colour and
' bold values are filled once, before each field's position, size and alignment are substituted. A
' failure at any step inside the transaction rolls the layout back, leaves the message in
' mstrError and returns False, so a caller gets either the whole layout or none of it. The three
' functions differ in the version name, the fields they place, and each field's size, coordinates
' and alignment.
Imports System.Data.SQLite
Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Creates "RSL Version 6" for the given sheet with eight fields and returns True once the
    ''' header and all eight rows are committed; it returns False after any failure.
    ''' </summary>
    Public Function AddRSLVersion6(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        'adds a new version into the labelversion table and the standard corresponding data to the labeldata table

        'creating an RSL version variables
        Dim strType As String = "RSL"
        ' The name is what tells this layout apart from versions 7 and 8 under the same sheet and
        ' "RSL" type; the insert does not look for an existing row first, so whether a second call
        ' for one sheet succeeds depends on the table's own constraints.
        Dim strName As String = "RSL Version 6"
        ' Filled from last_insert_rowid and then written into every LabelVersionData row as the
        ' link back to the header row.
        Dim intVersionID As Integer
        'dimension XY graph variables
        Dim intX As Integer = 3
        ' Only the first field of each layout reads intX and intY; every later field passes
        ' literal coordinates, so changing these two moves just that first field.
        Dim intY As Integer = 3
        'dimension standard formating values
        Dim strFont As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"
        ' strAlign likewise reaches only the first field; each later field passes its own "L" or
        ' "R" literal.
        Dim strAlign As String = "L"
        'dimension release variable increment
        Dim intLineNumber As Integer = 0

        'open a connection
        Try
            ' Each call opens its own connection from StrConn, and last_insert_rowid is per
            ' connection, so the version ID read back belongs to this call's insert and not to
            ' another caller's.
            Using conn As New SQLiteConnection(StrConn)
                'open the connection
                conn.Open()
                'create a command
                Dim cmd As SQLiteCommand = conn.CreateCommand
                ' strSQL is rebuilt for every statement, because String.Replace returns a new
                ' string and leaves the template it was called on unchanged.
                Dim strSQL As String
                'creating a transaction object
                Dim trans As SQLiteTransaction = conn.BeginTransaction()
                'using to insure dispose after 
                Using myTrans As SQLiteTransaction = trans
                    ' Exceptions from the inserts or the ID read land in this inner Catch and are
                    ' rolled back; exceptions from opening the connection or starting the
                    ' transaction go straight to the outer Catch.
                    Try
                        'add labelVersion info and return new Version ID
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) " &
                                 "VALUES (:S, ':T',':N') "
                        ' Placeholders are swapped by plain text replacement, with the integer
                        ' turned into text implicitly; the template already wraps :T and :N in
                        ' single quotes, so for sheet 4 the values become (4, 'RSL','RSL Version
                        ' 6').
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strType)
                        strSQL = strSQL.Replace(":N", strName)
                        cmd.CommandText = strSQL
                        ' The header insert must run before the ID read, since last_insert_rowid
                        ' reports the row ID of the most recent insert made on this connection.
                        cmd.ExecuteNonQuery()
                        'get insert label ID command
                        cmd.CommandText = "SELECT last_insert_rowid()"
                        'and execute
                        intVersionID = cmd.ExecuteScalar()
                        '**********************************************
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, " &
                                    "FontSize, FontColor, Width, Height, Bold, Align) " &
                                    "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        ' The row-invariant values are filled once here: with version ID 12 the
                        ' tail becomes VALUES (12, ':FLD', :L, :X, :Y, 'Arial', :FS, 'Black', :W,
                        ' :H, 'N', ':A' ), and this partly filled string is kept as tmpStr for
                        ' every field.
                        strSQL = strSQL.Replace(":ID", intVersionID)
                        strSQL = strSQL.Replace(":FNT", strFont)
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        ' Replacement matches raw text, so a token that appeared inside an earlier
                        ' substituted value would also be rewritten by a later Replace; none of
                        ' the current field names or values contain any of the tokens.
                        strSQL = strSQL.Replace(":B", strBold)
                        'insert data into temp label data record
                        Dim tmpStr As String = strSQL

                        'add item data
                        strSQL = tmpStr
                        ' Each field restarts from tmpStr and bumps intLineNumber, which becomes
                        ' the Loc column, so the fields here get Loc 1 through 8 in the order they
                        ' are inserted; moving a block changes its Loc.
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        ' With version ID 12, the first row resolves to VALUES (12, 'User:$', 1,
                        ' 3, 3, 'Arial', 12, 'Black', 11, 15, 'N', 'L' ).
                        strSQL = strSQL.Replace(":FLD", "User:$")
                        strSQL = strSQL.Replace(":FS", 12)
                        strSQL = strSQL.Replace(":X", intX)
                        strSQL = strSQL.Replace(":Y", intY)
                        strSQL = strSQL.Replace(":W", 11)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        ' Each row is its own ExecuteNonQuery on the shared command; a failure on
                        ' any row rolls back that row, the earlier rows and the header together.
                        cmd.ExecuteNonQuery()
                        'price
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        ' Price is the only right-aligned field in this layout, with a 50-wide box
                        ' starting at X 75 on the same Y 3 line as the first field.
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        strSQL = strSQL.Replace(":FS", 12)
                        strSQL = strSQL.Replace(":X", 75)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'Description
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        ' Description uses the smallest font in this layout, size 5 in a 7-high
                        ' box, on its own line at Y 20.
                        strSQL = strSQL.Replace(":FS", 5)
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 20)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 7)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'UPC-Unit1
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "UPC-Unit1")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 3)
                        ' UPC-Unit1, UM-Unit1 and Retail Pack Description share Y 25 and start at
                        ' X 3, 55 and 76, all in size 6 with height 8.
                        strSQL = strSQL.Replace(":Y", 25)
                        strSQL = strSQL.Replace(":W", 60)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'UM-Unit1
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "UM-Unit1")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 55)
                        strSQL = strSQL.Replace(":Y", 25)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'Retail Pack Description
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 25)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'Item# cdrean8
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        ' The two item-number fields share Y 35, starting at X 5 and X 76, both in
                        ' size 8, with heights 15 and 11.
                        strSQL = strSQL.Replace(":Y", 35)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item#-AllEight")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 35)
                        strSQL = strSQL.Replace(":W", 60)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        ' After this eighth insert nothing else is written, so the Commit below
                        ' makes the header and all eight fields visible together.
                        cmd.ExecuteNonQuery()

                        'commit transaction
                        myTrans.Commit()
                    Catch ex As Exception
                        'set the error message
                        mstrError = ex.Message
                        'rollback the transaction
                        myTrans.Rollback()
                        ' The command is not in a Using block, so it is disposed here on the
                        ' failure path and after the transaction block on success; the Using
                        ' blocks around the transaction and the connection dispose those as the
                        ' Return leaves them.
                        cmd.Dispose()
                        ' A failure on this path is recorded only in mstrError; unlike the outer
                        ' Catch, this path does not call AddToLog.
                        Return False
                    End Try
                End Using
                '******
                trans.Dispose()
                cmd.Dispose()
                cmd = Nothing
            End Using
            'return success
            Return True
        Catch ex As Exception
            ' Reached for failures outside the transaction block, such as a bad StrConn or a
            ' failed Open; the message is stored and also logged with the function name.
            mstrError = ex.Message
            AddToLog(" *** : AddRSLVersion6 " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds "RSL Version 7" by the same sequence as version 6, but with seven fields that start
    ''' with the unit-2 measures along the top line instead of a user field and the price, and
    ''' returns True only after the commit.
    ''' </summary>
    Public Function AddRSLVersion7(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        'adds a new version into the labelversion table and the standard corresponding data to the labeldata table

        'creating an RSL version variables
        Dim strType As String = "RSL"
        Dim strName As String = "RSL Version 7"
        Dim intVersionID As Integer
        'dimension XY graph variables
        Dim intX As Integer = 3
        ' As in version 6, these (3, 3) place only the first field, which is UM-Unit2 here.
        Dim intY As Integer = 3
        'dimension standard formating values
        Dim strFont As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"
        Dim strAlign As String = "L"

        'dimension release variable increment
        Dim intLineNumber As Integer = 0

        'open a connection
        Try
            ' A separate connection and transaction per call lets version 7 succeed or fail
            ' independently of versions 6 and 8 for the same sheet.
            Using conn As New SQLiteConnection(StrConn)
                'open the connection
                conn.Open()
                'create a command
                Dim cmd As SQLiteCommand = conn.CreateCommand
                Dim strSQL As String
                'creating a transaction object
                Dim trans As SQLiteTransaction = conn.BeginTransaction()
                'using to insure dispose after 
                Using myTrans As SQLiteTransaction = trans
                    Try
                        'add labelVersion info and return new Version ID
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) " &
                                 "VALUES (:S, ':T',':N') "
                        ' Same header insert as version 6; only strName differs, so the row reads
                        ' (sheet, 'RSL', 'RSL Version 7').
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strType)
                        strSQL = strSQL.Replace(":N", strName)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'get insert label ID command
                        cmd.CommandText = "SELECT last_insert_rowid()"
                        'and execute
                        intVersionID = cmd.ExecuteScalar()
                        '**********************************************
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, " &
                                    "FontSize, FontColor, Width, Height, Bold, Align) " &
                                    "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        ' The same partly filled template gives every field in this layout Arial,
                        ' Black and bold 'N'.
                        strSQL = strSQL.Replace(":ID", intVersionID)
                        strSQL = strSQL.Replace(":FNT", strFont)
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":B", strBold)
                        'insert data into temp label data record
                        Dim tmpStr As String = strSQL

                        'add UM-Unit2
                        strSQL = tmpStr
                        ' Loc runs 1 through 7 here; the first three fields share Y 3 at X 3, 45
                        ' and 60.
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "UM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", intX)
                        strSQL = strSQL.Replace(":Y", intY)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add QM-unit2
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "QM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        ' QM-Unit2 starts at X 45, to the right of UM-Unit2, whose 20-wide box
                        ' from X 3 ends at X 23.
                        strSQL = strSQL.Replace(":X", 45)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 10)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add Retail Pack Description
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 60)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add item description
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        ' Item Description sits alone at Y 13 across a 120 width in size 7, one
                        ' step larger than the size-6 top line.
                        strSQL = strSQL.Replace(":FS", 7)
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add Item# cdrean8
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item#-CDREAN8")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 5)
                        ' Item#-CDREAN8 starts at Y 27 with height 20, compared with version 6's Y
                        ' 35 and height 15.
                        strSQL = strSQL.Replace(":Y", 27)
                        strSQL = strSQL.Replace(":W", 110)
                        strSQL = strSQL.Replace(":H", 20)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add price
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        strSQL = strSQL.Replace(":FS", 12)
                        ' Price at X 79, Y 22 is again the only right-aligned field, in size 12
                        ' like version 6.
                        strSQL = strSQL.Replace(":X", 79)
                        strSQL = strSQL.Replace(":Y", 22)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add item number
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        ' This layout uses the field name "Item Number" where version 6 used
                        ' "Item#-AllEight"; the box starts at X 76, Y 37 with width 50.
                        strSQL = strSQL.Replace(":FLD", "Item Number")
                        strSQL = strSQL.Replace(":FS", 8)
                        strSQL = strSQL.Replace(":X", 76)
                        strSQL = strSQL.Replace(":Y", 37)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 11)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        ' After this seventh insert, the Commit below publishes the header and all
                        ' seven rows together.
                        cmd.ExecuteNonQuery()


                        'commit transaction
                        myTrans.Commit()
                    Catch ex As Exception
                        'set the error message
                        mstrError = ex.Message
                        'rollback the transaction
                        myTrans.Rollback()
                        ' On failure the command is disposed here; the transaction and connection
                        ' are disposed by their Using blocks as the Return leaves them.
                        cmd.Dispose()
                        Return False
                    End Try
                End Using
                '******
                trans.Dispose()
                cmd.Dispose()
                cmd = Nothing
            End Using
            'return success
            Return True
        Catch ex As Exception
            ' Only failures outside the transaction reach this log entry, tagged AddRSLVersion7.
            mstrError = ex.Message
            AddToLog(" *** : AddRSLVersion7 " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds "RSL Version 8" with six fields, keeping version 7's top line of unit-2 measures and
    ''' pack description but moving them further left, and placing the price and item number on one
    ''' shared lower line.
    ''' </summary>
    Public Function AddRSLVersion8(ByVal pintSheetID As Integer, ByVal pintLabWidthPixels As Single) As Boolean
        'adds a new version into the labelversion table and the standard corresponding data to the labeldata table

        'creating an RSL version variables
        Dim strType As String = "RSL"
        Dim strName As String = "RSL Version 8"
        Dim intVersionID As Integer
        'dimension XY graph variables
        Dim intX As Integer = 3
        ' These (3, 3) again place only UM-Unit2, the first field.
        Dim intY As Integer = 3
        'dimension standard formating values
        Dim strFont As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"
        Dim strAlign As String = "L"
        'dimension release variable increment
        Dim intLineNumber As Integer = 0

        'open a connection
        Try
            ' The connection and transaction handling matches the other two versions, so a failure
            ' here leaves no partial version 8 rows.
            Using conn As New SQLiteConnection(StrConn)
                'open the connection
                conn.Open()
                'create a command
                Dim cmd As SQLiteCommand = conn.CreateCommand
                Dim strSQL As String
                'creating a transaction object
                Dim trans As SQLiteTransaction = conn.BeginTransaction()
                'using to insure dispose after 
                Using myTrans As SQLiteTransaction = trans
                    Try
                        'add labelVersion info and return new Version ID
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) " &
                                 "VALUES (:S, ':T',':N') "
                        ' Same header insert as the others, giving (sheet, 'RSL', 'RSL Version
                        ' 8').
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", strType)
                        strSQL = strSQL.Replace(":N", strName)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'get insert label ID command
                        cmd.CommandText = "SELECT last_insert_rowid()"
                        'and execute
                        intVersionID = cmd.ExecuteScalar()
                        '**********************************************
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, " &
                                    "FontSize, FontColor, Width, Height, Bold, Align) " &
                                    "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        ' The shared Arial, Black and 'N' values go into the template once, before
                        ' any field tokens are filled.
                        strSQL = strSQL.Replace(":ID", intVersionID)
                        strSQL = strSQL.Replace(":FNT", strFont)
                        strSQL = strSQL.Replace(":FC", strFontColor)
                        strSQL = strSQL.Replace(":B", strBold)
                        'insert data into temp label data record
                        Dim tmpStr As String = strSQL

                        'add um-unit2
                        strSQL = tmpStr
                        ' Loc runs 1 through 6 in insertion order for this layout.
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "UM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", intX)
                        strSQL = strSQL.Replace(":Y", intY)
                        strSQL = strSQL.Replace(":W", 20)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", strAlign)
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add qm-unit2
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "QM-Unit2")
                        strSQL = strSQL.Replace(":FS", 6)
                        ' QM-Unit2 moves to X 25 and Retail Pack Description to X 50, compared
                        ' with version 7's 45 and 60, on the same Y 3 top line.
                        strSQL = strSQL.Replace(":X", 25)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 10)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add rsp desc
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Retail Pack Description")
                        strSQL = strSQL.Replace(":FS", 6)
                        strSQL = strSQL.Replace(":X", 50)
                        strSQL = strSQL.Replace(":Y", 3)
                        strSQL = strSQL.Replace(":W", 40)
                        strSQL = strSQL.Replace(":H", 8)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add item desc
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item Description")
                        strSQL = strSQL.Replace(":FS", 7)
                        ' Item Description keeps version 7's placement, at Y 13 with size 7 across
                        ' a 120 width.
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 13)
                        strSQL = strSQL.Replace(":W", 120)
                        strSQL = strSQL.Replace(":H", 9)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add retail price
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Retail Price")
                        strSQL = strSQL.Replace(":FS", 12)
                        strSQL = strSQL.Replace(":X", 79)
                        ' Retail Price and Item Number both sit at Y 25 here; the price is
                        ' right-aligned from X 79, and the item number is left-aligned from X 3
                        ' with width 70, both size 12 in 15-high boxes.
                        strSQL = strSQL.Replace(":Y", 25)
                        strSQL = strSQL.Replace(":W", 50)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", "R")
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                        'add item number
                        strSQL = tmpStr
                        intLineNumber = intLineNumber + 1
                        strSQL = strSQL.Replace(":L", intLineNumber)
                        strSQL = strSQL.Replace(":FLD", "Item Number")
                        strSQL = strSQL.Replace(":FS", 12)
                        strSQL = strSQL.Replace(":X", 3)
                        strSQL = strSQL.Replace(":Y", 25)
                        strSQL = strSQL.Replace(":W", 70)
                        strSQL = strSQL.Replace(":H", 15)
                        strSQL = strSQL.Replace(":A", "L")
                        cmd.CommandText = strSQL
                        ' This sixth insert is the last; the Commit below publishes the header and
                        ' all six rows at once.
                        cmd.ExecuteNonQuery()


                        'commit transaction
                        myTrans.Commit()
                    Catch ex As Exception
                        'set the error message
                        mstrError = ex.Message
                        'rollback the transaction
                        myTrans.Rollback()
                        ' Failure path: the command is disposed before returning False, and the
                        ' rollback above has already discarded the header and any rows inserted so
                        ' far.
                        cmd.Dispose()
                        Return False
                    End Try
                End Using
                '******
                trans.Dispose()
                cmd.Dispose()
                cmd = Nothing
            End Using
            'return success
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ' The log entry is tagged AddRSLVersion8, so failures outside the transaction can be
            ' told apart from those of the other two versions.
            AddToLog(" *** : AddRSLVersion8 " & mstrError)
            Return False
        End Try
    End Function


End Class
