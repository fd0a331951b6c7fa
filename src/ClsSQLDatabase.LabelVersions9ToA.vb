' Each of these three methods adds one named label layout to a sheet: one LabelVersions row plus
' one LabelVersionData row per printed field, all inside a single SQLite transaction on a
' connection the method opens itself. SQL text is built from templates whose colon tokens are
' replaced by String.Replace, so values are inlined rather than bound as parameters. After the
' version row is inserted, last_insert_rowid supplies its ID, which every field row then carries.
' A failure inside the transaction stores the message in mstrError, rolls back and rethrows; the
' outer handler logs it and the method returns False. Only the Avery method uses
' pintLabWidthPixels, deriving two field widths from it.
Imports System.Data.SQLite
Imports System.Globalization

Partial Public Class ClsSQLDatabase

#Region "Label Versions"

    ''' <summary>
    ''' Builds the seven-field "RSL Version 9" layout for sheet pintSheetID. Returns True once the
    ''' transaction has committed, or False after any error, with the message left in mstrError.
    ''' </summary>
    Public Function AddRSLVersion9(ByVal pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean
        Dim strSQL As String
        Const VERSIONTYPE As String = "RSL"
        Const VERSIONNAME As String = "RSL Version 9"
        Dim lngVersionID As Integer
        ' Start position of the first field only; every later field is placed with literal
        ' coordinates.
        Dim lngXPos As Integer = 3
        Dim lngYPos As Integer = 3
        Const FONT As String = "Arial"
        Const FONTCOLOR As String = "Black"
        Const IFBOLD As String = "N"
        Const DEFAULTJUSTIFICATION As String = "L"
        ' Field counter written to Loc. It is incremented before each insert, so the fields get
        ' Loc 1 to 7 in insertion order.
        Dim iLine As Integer
        iLine = 0

        Try

            ' A new connection per call; End Using closes it even when an exception leaves the
            ' block.
            Using cnCurr As New SQLiteConnection(Me.StrConn)

                cnCurr.Open()

                Dim cmdTemp As SQLiteCommand = cnCurr.CreateCommand
                ' Begun before the first insert so that the version row and all its field rows are
                ' committed or rolled back together.
                Dim ts As SQLiteTransaction = cnCurr.BeginTransaction()

                Using ts
                    Try

                        ' Text values sit inside single quotes in the template and numbers do not,
                        ' so each token is replaced by bare text.
                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        ' The Integer is converted implicitly to text; sheet 12 gives VALUES (12,
                        ' 'RSL','RSL Version 9').
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", VERSIONTYPE)
                        strSQL = strSQL.Replace(":N", VERSIONNAME)

                        cmdTemp.CommandText = strSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Get the label version ID just inserted
                        cmdTemp.CommandText = "SELECT last_insert_rowid()"
                        ' last_insert_rowid is tracked per connection, so it returns the row just
                        ' inserted on cnCurr. ExecuteScalar returns an Int64 object, which is
                        ' converted implicitly to Integer here.
                        lngVersionID = cmdTemp.ExecuteScalar

                        ' Add default labels
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        ' Tokens shared by every field (version ID, font, colour, bold flag) are
                        ' filled once here. The per-field tokens stay in strSQL so each field can
                        ' start again from this partial template.
                        strSQL = strSQL.Replace(":ID", lngVersionID)
                        strSQL = strSQL.Replace(":FNT", FONT)
                        strSQL = strSQL.Replace(":FC", FONTCOLOR)
                        strSQL = strSQL.Replace(":B", IFBOLD)

                        Dim strEachSQL As String
                        strEachSQL = strSQL

                        ' Line 1 - Pack
                        iLine = iLine + 1
                        ' Restarting from the template is required. Once a copy has had its tokens
                        ' replaced, further Replace calls find nothing, and every later field
                        ' would repeat the first field's values.
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "UM-Unit2")
                        strEachSQL = strEachSQL.Replace(":FS", "6")
                        ' With lngXPos and lngYPos both 3, the pack field's box spans X 3 to 23
                        ' and Y 3 to 11.
                        strEachSQL = strEachSQL.Replace(":X", lngXPos)
                        strEachSQL = strEachSQL.Replace(":Y", lngYPos)
                        strEachSQL = strEachSQL.Replace(":W", "20")
                        strEachSQL = strEachSQL.Replace(":H", "8")
                        strEachSQL = strEachSQL.Replace(":A", DEFAULTJUSTIFICATION)

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 1 - Low Qty
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "QM-Unit2")
                        strEachSQL = strEachSQL.Replace(":FS", "6")
                        ' Same top row as the pack field (Y 3), starting at X 40, after the pack
                        ' box ends at X 23.
                        strEachSQL = strEachSQL.Replace(":X", "40")
                        strEachSQL = strEachSQL.Replace(":Y", "3")
                        strEachSQL = strEachSQL.Replace(":W", "10")
                        strEachSQL = strEachSQL.Replace(":H", "8")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 1 - Retail Pack Description
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Retail Pack Description")
                        strEachSQL = strEachSQL.Replace(":FS", "6")
                        ' Third field on the top row, spanning X 60 to 100.
                        strEachSQL = strEachSQL.Replace(":X", "60")
                        strEachSQL = strEachSQL.Replace(":Y", "3")
                        strEachSQL = strEachSQL.Replace(":W", "40")
                        strEachSQL = strEachSQL.Replace(":H", "8")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Line 2 - Description
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Item Description")
                        strEachSQL = strEachSQL.Replace(":FS", "7")
                        ' Second row starts at Y 13, just below the 8-high top row that ends at Y
                        ' 11.
                        strEachSQL = strEachSQL.Replace(":X", "3")
                        strEachSQL = strEachSQL.Replace(":Y", "13")
                        strEachSQL = strEachSQL.Replace(":W", "120")
                        strEachSQL = strEachSQL.Replace(":H", "9")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Line 3 - Item
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        ' Placed at Y 24 with height 15, so it occupies Y 24 to 39, just above the
                        ' row at Y 40.
                        strEachSQL = strEachSQL.Replace(":FLD", "Item#-MSIPlessey")
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "3")
                        strEachSQL = strEachSQL.Replace(":Y", "24")
                        strEachSQL = strEachSQL.Replace(":W", "110")
                        strEachSQL = strEachSQL.Replace(":H", "15")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 4 - Item Number
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Item Number")
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "3")
                        ' Item number and price share Y 40. Item number spans X 3 to 53 and price
                        ' spans X 79 to 129.
                        strEachSQL = strEachSQL.Replace(":Y", "40")
                        strEachSQL = strEachSQL.Replace(":W", "50")
                        strEachSQL = strEachSQL.Replace(":H", "11")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Line 4 - Price
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Retail Price")
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "79")
                        strEachSQL = strEachSQL.Replace(":Y", "40")
                        strEachSQL = strEachSQL.Replace(":W", "50")
                        strEachSQL = strEachSQL.Replace(":H", "11")
                        ' "R" right-aligns the price within its box, so the text ends near X 129
                        ' whatever its length.
                        strEachSQL = strEachSQL.Replace(":A", "R")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Reached only when all seven inserts succeed; the version and its fields
                        ' become visible together.
                        ts.Commit()

                    Catch e As Exception
                        ' This catch records the message, rolls back and rethrows, so the outer
                        ' catch logs this error and returns False.
                        mstrError = e.Message
                        ' Rolling back removes the LabelVersions row as well, so a failed call
                        ' leaves no version without its fields.
                        ts.Rollback()
                        Throw
                    End Try
                End Using

                ts.Dispose()
                ' The command is released before End Using closes the connection it belongs to.
                cmdTemp.Dispose()
                cmdTemp = Nothing
            End Using


            ' Only reached after Commit, because any failure inside the transaction is rethrown to
            ' the catch below.
            Return True
        Catch e As Exception
            ' Reached for any error, such as a failure to open the connection or an error
            ' rethrown after a rollback. These are logged and return False.
            mstrError = e.Message
            AddToLog(" *** : AddRSLVersion9 " & mstrError)
            Return False
        End Try

    End Function

    ' Product label
    Public Function AddRSLVersionA(ByVal pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean
        ' Same flow as AddRSLVersion9, but builds "RSL Version A" with seven fields: descriptions,
        ' an item barcode with split digits, the price and a unit UPC.
        Dim strSQL As String
        Const VERSIONTYPE As String = "RSL"
        Const VERSIONNAME As String = "RSL Version A"
        Dim lngVersionID As Integer
        Dim lngXPos As Integer = 3
        Dim lngYPos As Integer = 3
        Const FONT As String = "Arial"
        Const FONTCOLOR As String = "Black"
        Const IFBOLD As String = "N"
        Const DEFAULTJUSTIFICATION As String = "L"
        Dim iLine As Integer
        iLine = 0

        Try

            Using cnCurr As New SQLiteConnection(Me.StrConn)

                cnCurr.Open()

                Dim cmdTemp As SQLiteCommand = cnCurr.CreateCommand
                Dim ts As SQLiteTransaction = cnCurr.BeginTransaction()

                Using ts
                    Try

                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", VERSIONTYPE)
                        strSQL = strSQL.Replace(":N", VERSIONNAME)

                        cmdTemp.CommandText = strSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Get the label version ID just inserted
                        cmdTemp.CommandText = "SELECT last_insert_rowid()"
                        lngVersionID = cmdTemp.ExecuteScalar

                        ' Add default labels
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        strSQL = strSQL.Replace(":ID", lngVersionID)
                        strSQL = strSQL.Replace(":FNT", FONT)
                        strSQL = strSQL.Replace(":FC", FONTCOLOR)
                        strSQL = strSQL.Replace(":B", IFBOLD)

                        Dim strEachSQL As String
                        strEachSQL = strSQL

                        ' Line 1 - Item Description
                        iLine = iLine + 1
                        ' The first field has no reset line because strEachSQL was just copied
                        ' from the template. Every later field copies it again.
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Item Description")
                        strEachSQL = strEachSQL.Replace(":FS", "6")
                        ' lngXPos and lngYPos place the description at (3,3), in a box 120 wide
                        ' and 8 high.
                        strEachSQL = strEachSQL.Replace(":X", lngXPos)
                        strEachSQL = strEachSQL.Replace(":Y", lngYPos)
                        strEachSQL = strEachSQL.Replace(":W", "120")
                        strEachSQL = strEachSQL.Replace(":H", "8")
                        strEachSQL = strEachSQL.Replace(":A", DEFAULTJUSTIFICATION)

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 1 - Retail Pack Description
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Retail Pack Description")
                        strEachSQL = strEachSQL.Replace(":FS", "6")
                        strEachSQL = strEachSQL.Replace(":X", "3")
                        ' Second row at Y 13, spanning X 3 to 43. It shares that row with the
                        ' price at X 79.
                        strEachSQL = strEachSQL.Replace(":Y", "13")
                        strEachSQL = strEachSQL.Replace(":W", "40")
                        strEachSQL = strEachSQL.Replace(":H", "8")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Line 2 - Item#
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        ' The largest box in this layout, 110 by 20, starting at (5,23), so it
                        ' extends to Y 43.
                        strEachSQL = strEachSQL.Replace(":FLD", "Item#-CDREAN8")
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "5")
                        strEachSQL = strEachSQL.Replace(":Y", "23")
                        strEachSQL = strEachSQL.Replace(":W", "110")
                        strEachSQL = strEachSQL.Replace(":H", "20")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 2 - Item #-4
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        ' The first four and last four digits sit side by side at Y 40, spanning X
                        ' 7 to 37 and X 45 to 75.
                        strEachSQL = strEachSQL.Replace(":FLD", "Item#-FirstFour")
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "7")
                        strEachSQL = strEachSQL.Replace(":Y", "40")
                        strEachSQL = strEachSQL.Replace(":W", "30")
                        strEachSQL = strEachSQL.Replace(":H", "11")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 2 - Item #+4
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Item#-LastFour")
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "45")
                        strEachSQL = strEachSQL.Replace(":Y", "40")
                        strEachSQL = strEachSQL.Replace(":W", "30")
                        strEachSQL = strEachSQL.Replace(":H", "11")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Line 3 - Price
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Retail Price")
                        ' Font 12 is the largest size in this layout. The price is right-aligned
                        ' within X 79 to 129 at Y 13.
                        strEachSQL = strEachSQL.Replace(":FS", "12")
                        strEachSQL = strEachSQL.Replace(":X", "79")
                        strEachSQL = strEachSQL.Replace(":Y", "13")
                        strEachSQL = strEachSQL.Replace(":W", "50")
                        strEachSQL = strEachSQL.Replace(":H", "15")
                        strEachSQL = strEachSQL.Replace(":A", "R")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 3 - UPC on right
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "UPC-Unit1")
                        strEachSQL = strEachSQL.Replace(":FS", "6")
                        ' Placed at (76,35) with width 60, so its box spans X 76 to 136.
                        strEachSQL = strEachSQL.Replace(":X", "76")
                        strEachSQL = strEachSQL.Replace(":Y", "35")
                        strEachSQL = strEachSQL.Replace(":W", "60")
                        strEachSQL = strEachSQL.Replace(":H", "8")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()


                        ' Commits all seven field rows together with the version row.
                        ts.Commit()

                    Catch e As Exception
                        mstrError = e.Message
                        ' Undoing the transaction discards the version row inserted above, leaving
                        ' the sheet unchanged before the rethrow.
                        ts.Rollback()
                        Throw
                    End Try
                End Using

                ts.Dispose()
                cmdTemp.Dispose()
                cmdTemp = Nothing
            End Using


            ' False is returned only through the catch below, after the error has been logged.
            Return True
        Catch e As Exception
            mstrError = e.Message
            AddToLog(" *** : AddRSLVersionA " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the five-field "Avery 5160- 3x10- UPCA v1" layout. Two of its widths are computed
    ''' from pintLabWidthPixels so those fields reach the label's right edge.
    ''' </summary>
    Public Function AddAvery5160UPCAv1(ByVal pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean
        Dim strSQL As String
        Const VERSIONTYPE As String = "RSL"
        Const VERSIONNAME As String = "Avery 5160- 3x10- UPCA v1"
        Dim lngVersionID As Integer
        Const FONT As String = "Arial"
        Const FONTCOLOR As String = "Black"
        Const IFBOLD As String = "N"
        Dim iLine As Integer
        iLine = 0

        Try

            Using cnCurr As New SQLiteConnection(Me.StrConn)

                cnCurr.Open()

                Dim cmdTemp As SQLiteCommand = cnCurr.CreateCommand
                Dim ts As SQLiteTransaction = cnCurr.BeginTransaction()

                Using ts
                    Try

                        strSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) VALUES (:S, ':T',':N') "
                        strSQL = strSQL.Replace(":S", pintSheetID)
                        strSQL = strSQL.Replace(":T", VERSIONTYPE)
                        strSQL = strSQL.Replace(":N", VERSIONNAME)

                        cmdTemp.CommandText = strSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Get the label version ID just inserted
                        cmdTemp.CommandText = "SELECT last_insert_rowid()"
                        lngVersionID = cmdTemp.ExecuteScalar

                        ' Add default labels
                        strSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, FontSize, FontColor, Width, Height, Bold, Align) VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"
                        strSQL = strSQL.Replace(":ID", lngVersionID)
                        strSQL = strSQL.Replace(":FNT", FONT)
                        ' Font colour is not filled into the shared template here. Each field
                        ' replaces :FC itself, which gives the same text as filling it once.
                        strSQL = strSQL.Replace(":B", IFBOLD)

                        Dim strEachSQL As String
                        strEachSQL = strSQL

                        ' Line 1 - Class
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Class")
                        strEachSQL = strEachSQL.Replace(":FC", FONTCOLOR)
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        ' Class spans X 5 to 120 on the top row at Y 5.
                        strEachSQL = strEachSQL.Replace(":X", "5")
                        strEachSQL = strEachSQL.Replace(":Y", "5")
                        strEachSQL = strEachSQL.Replace(":W", "115")
                        strEachSQL = strEachSQL.Replace(":H", "11")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 1 - Retail Pack
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "RtlPak")
                        strEachSQL = strEachSQL.Replace(":FC", FONTCOLOR)
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        ' RtlPak is right-aligned in a box from X 115 to 185, so its text ends
                        ' near X 185.
                        strEachSQL = strEachSQL.Replace(":X", "115")
                        strEachSQL = strEachSQL.Replace(":Y", "5")
                        strEachSQL = strEachSQL.Replace(":W", "70")
                        strEachSQL = strEachSQL.Replace(":H", "11")
                        strEachSQL = strEachSQL.Replace(":A", "R")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 2 - SSU-UPCA
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        ' The barcode box spans X 5 to 105 and Y 20 to 45.
                        strEachSQL = strEachSQL.Replace(":FLD", "UPC#-SSU-UPCA")
                        strEachSQL = strEachSQL.Replace(":FC", FONTCOLOR)
                        strEachSQL = strEachSQL.Replace(":FS", "8")
                        strEachSQL = strEachSQL.Replace(":X", "5")
                        strEachSQL = strEachSQL.Replace(":Y", "20")
                        strEachSQL = strEachSQL.Replace(":W", "100")
                        strEachSQL = strEachSQL.Replace(":H", "25")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 2 - SSU-UPCA-ALL12
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "UPC#-SSU-AllTwelve")
                        strEachSQL = strEachSQL.Replace(":FC", FONTCOLOR)
                        strEachSQL = strEachSQL.Replace(":FS", "7")
                        ' Starts at X 105, where the barcode box ends, and sits 5 lower (Y 25)
                        ' beside it.
                        strEachSQL = strEachSQL.Replace(":X", "105")
                        strEachSQL = strEachSQL.Replace(":Y", "25")
                        ' The width fills the rest of the label: for a label width of 190 it is
                        ' 85, so the box ends at X 190. InvariantCulture keeps a "." decimal
                        ' point, so 190.5 gives 85.5 rather than "85,5", which would add an extra
                        ' value to the VALUES list.
                        strEachSQL = strEachSQL.Replace(":W", (pintLabWidthPixels - 105).ToString(CultureInfo.InvariantCulture))
                        strEachSQL = strEachSQL.Replace(":H", "9")
                        strEachSQL = strEachSQL.Replace(":A", "R")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Line 3 - Description
                        iLine = iLine + 1
                        strEachSQL = strSQL
                        strEachSQL = strEachSQL.Replace(":L", iLine)
                        strEachSQL = strEachSQL.Replace(":FLD", "Item Description")
                        strEachSQL = strEachSQL.Replace(":FC", FONTCOLOR)
                        strEachSQL = strEachSQL.Replace(":FS", "7")
                        strEachSQL = strEachSQL.Replace(":X", "5")
                        ' The description goes below the barcode box, which ends at Y 45.
                        strEachSQL = strEachSQL.Replace(":Y", "50")
                        ' For a label width of 190 this is 185, so the box spans X 5 to 190.
                        strEachSQL = strEachSQL.Replace(":W", (pintLabWidthPixels - 5).ToString(CultureInfo.InvariantCulture))
                        strEachSQL = strEachSQL.Replace(":H", "9")
                        strEachSQL = strEachSQL.Replace(":A", "L")

                        cmdTemp.CommandText = strEachSQL
                        cmdTemp.ExecuteNonQuery()

                        ' Commits the five field rows together with the version row.
                        ts.Commit()

                    Catch e As Exception
                        mstrError = e.Message
                        ts.Rollback()
                        Throw
                    End Try
                End Using

                ts.Dispose()
                cmdTemp.Dispose()
                cmdTemp = Nothing
            End Using


            Return True
        Catch e As Exception
            mstrError = e.Message
            ' Logged with a fixed prefix before returning False; the message stays available in
            ' mstrError.
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            Return False
        End Try

    End Function

#End Region

End Class
