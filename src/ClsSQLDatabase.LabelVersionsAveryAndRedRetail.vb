Imports System.Data.SQLite

Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Adds the hardcoded Avery 5160 layout as one LabelVersions row plus seven LabelVersionData
    ''' rows for sheet pintSheetID. Nothing here checks for an existing layout of this name, so each
    ''' call adds another version.
    ''' </summary>
    Public Function AddRSLAvery5160(pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean

        'Avery 5160- 3x10- 1 x 2 5/8   Hardcoded Avery

        Dim intVerID As Integer

        Dim lstrSQL As String
        ' Type and Name are written between single quotes, so they must not contain an apostrophe.
        Dim strType = "RSL"
        Dim strName = "Avery 5160- 3x10- 1 x 2 5/8"

        Dim strFNT As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"

        Dim intLoc As Integer = 0

        Try
            ' StrConn supplies the connection string. The Using closes and disposes the connection
            ' on every way out, including the Return False path.
            Using lCN As New SQLiteConnection(StrConn)
                ' If Open fails, control goes straight to the outer Catch before any transaction
                ' or command exists, so there is nothing to roll back.
                lCN.Open()
                ' One command object runs every statement in this method. Only CommandText changes
                ' between executions, and all of them go over this single connection.
                Dim lCMD As SQLiteCommand = lCN.CreateCommand
                ' All inserts share one transaction, so a failure leaves neither the version row
                ' nor any of its element rows.
                Dim lTran As SQLiteTransaction = lCN.BeginTransaction

                Using lTrans As SQLiteTransaction = lTran
                    ' The inner Try exists so the transaction can be rolled back while it is still
                    ' open. The outer Try only records, logs and turns the failure into a False
                    ' return.
                    Try
                        ' Values are spliced into the SQL text rather than bound as parameters.
                        ' The colon names are only markers for String.Replace.
                        lstrSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) " _
                            & "VALUES (:S, ':T',':N') "

                        ' Example: with pintSheetID 3 the statement becomes VALUES (3,
                        ' 'RSL','Avery 5160- 3x10- 1 x 2 5/8'). The quoted markers keep their
                        ' quotes, and the integer is turned into text by the implicit conversion
                        ' Replace needs.
                        lstrSQL = lstrSQL.Replace(":S", pintSheetID)
                        lstrSQL = lstrSQL.Replace(":T", strType)
                        lstrSQL = lstrSQL.Replace(":N", strName)
                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        ' This must run on the same connection right after the LabelVersions
                        ' insert. last_insert_rowid gives the row id of the latest insert on this
                        ' connection, and that id becomes VersionID for every element row.
                        lCMD.CommandText = "SELECT last_insert_rowid()"
                        ' ExecuteScalar returns the row id as a 64-bit value. CInt narrows it and
                        ' throws for an id above Int32.MaxValue, which the inner Catch handles
                        ' like any other failure by rolling back.
                        intVerID = CInt(lCMD.ExecuteScalar)

                        ' Template for one LabelVersionData row. Field, Font, FontColor, Bold and
                        ' Align are quoted text columns. The remaining columns take the bare
                        ' number put in place of their marker.
                        lstrSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, " _
                    & "FontSize, FontColor, Width, Height, Bold, Align) " _
                    & "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"

                        ' Fill the parts shared by every element once. lSQL then keeps the
                        ' per-element markers (:L, :FLD, :FC, :FS, :X, :Y, :W, :H, :A) for each
                        ' copy.
                        lstrSQL = lstrSQL.Replace(":ID", intVerID)
                        ' Markers are matched as plain substrings, so no marker may also occur
                        ' inside another one or inside a value that is still being filled. :FNT,
                        ' :FLD, :FC and :FS differ after the F, and :ID is filled before any field
                        ' text is added.
                        lstrSQL = lstrSQL.Replace(":FNT", strFNT)
                        lstrSQL = lstrSQL.Replace(":B", strBold)

                        ' Each element starts again from this template. Without the reset, lstrSQL
                        ' would have no markers left and the previous element's row would be
                        ' inserted again.
                        Dim lSQL = lstrSQL


                        'product description
                        lstrSQL = lSQL
                        ' Loc numbers the elements 1, 2, 3 and so on in insert order within this
                        ' version. It is not reset inside the method.
                        intLoc += 1
                        ' :L must be replaced before :FLD. A field text such as
                        ' "Graphic:LogoINW.jpg" contains ":L" and would otherwise be altered.
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' Field names the data item the element prints. It is stored as text
                        ' exactly as written, and nothing in this method checks it against a list.
                        lstrSQL = lstrSQL.Replace(":FLD", "Item Description")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        ' The description box runs from X 5 and Y 5 with width 134 and height 9,
                        ' so it covers X 5 to 139 and Y 5 to 14, the top line of the label.
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        lstrSQL = lstrSQL.Replace(":Y", 5)
                        lstrSQL = lstrSQL.Replace(":W", 134)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        ' The align codes used in these layouts are "L", "R" and "C".
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        ' Each element is inserted as soon as its statement is complete, before
                        ' lstrSQL is reset from lSQL for the next element.
                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        'item#
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' The item number box is 25 high, so from Y 35 it reaches Y 60, past the Y
                        ' 55 line used by FirstFour and LastFour. The code does not compare boxes
                        ' with each other.
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-CDREAN8")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 8)
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        lstrSQL = lstrSQL.Replace(":Y", 35)
                        lstrSQL = lstrSQL.Replace(":W", 70)
                        lstrSQL = lstrSQL.Replace(":H", 25)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' The FirstFour box runs from X 10 to 40 (10 + 30) and LastFour starts at
                        ' 45, leaving a gap of 5 between the two halves on the same line.
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-FirstFour")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 10)
                        ' FirstFour and LastFour share Y 55 and height 9, so both halves sit on
                        ' one line from Y 55 to 64.
                        lstrSQL = lstrSQL.Replace(":Y", 55)
                        lstrSQL = lstrSQL.Replace(":W", 30)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-LastFour")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 45)
                        lstrSQL = lstrSQL.Replace(":Y", 55)
                        lstrSQL = lstrSQL.Replace(":W", 30)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()


                        'Red Price
                        lstrSQL = lSQL
                        ' The price becomes Loc 5, the fifth element inserted for this version.
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "U2Price")
                        ' Only the price elements override the shared black colour. The colour is
                        ' stored as a name string.
                        lstrSQL = lstrSQL.Replace(":FC", "Red")
                        ' Font size 15 is the largest in this layout. The box is 60 wide and 19
                        ' high, covering X 70 to 130 and Y 33 to 52.
                        lstrSQL = lstrSQL.Replace(":FS", 15)
                        lstrSQL = lstrSQL.Replace(":X", 70)
                        lstrSQL = lstrSQL.Replace(":Y", 33)
                        lstrSQL = lstrSQL.Replace(":W", 60)
                        lstrSQL = lstrSQL.Replace(":H", 19)
                        lstrSQL = lstrSQL.Replace(":A", "R")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' UM2 uses the price box's X 70 and width 60 and starts at Y 52, where the
                        ' price ends (33 + 19), so the unit sits directly under the price,
                        ' centred.
                        lstrSQL = lstrSQL.Replace(":FLD", "UM2")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 9)
                        lstrSQL = lstrSQL.Replace(":X", 70)
                        lstrSQL = lstrSQL.Replace(":Y", 52)
                        lstrSQL = lstrSQL.Replace(":W", 60)
                        lstrSQL = lstrSQL.Replace(":H", 12)
                        lstrSQL = lstrSQL.Replace(":A", "C")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        'UPC
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' UPC2 lies between the description (Y 5 to 14) and the item number (from
                        ' Y 35), covering Y 23 to 32 and X 5 to 85. Its bottom at 32 is one above
                        ' the price's top at 33.
                        lstrSQL = lstrSQL.Replace(":FLD", "UPC2")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        lstrSQL = lstrSQL.Replace(":Y", 23)
                        lstrSQL = lstrSQL.Replace(":W", 80)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        ' Commit is reached only when all seven element inserts succeeded. Any
                        ' exception before it jumps straight to the Catch below.
                        lTrans.Commit()

                    Catch Ex As Exception
                        ' Rollback undoes the version row and any element rows already inserted.
                        ' The message is kept in mstrError but is not logged here.
                        mstrError = Ex.Message
                        lTrans.Rollback()
                        ' Throw passes the original exception to the outer Catch, which logs it
                        ' and returns False. Without it, execution would fall through to Return
                        ' True after the rollback.
                        Throw
                    End Try
                End Using
                ' lCMD was not created in a Using block, so it is disposed here before the
                ' connection closes.
                lTran.Dispose()
                lCMD.Dispose()
                lCMD = Nothing
            End Using
            ' True is returned only after Commit and the disposal steps ran without an exception.
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            ' The log entry is a fixed label followed by the message. All three methods in this
            ' file write the same label.
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            ' False leaves the reason in mstrError. A failure before Commit leaves no rows from
            ' this call in the database.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same steps as AddRSLAvery5160, storing layout "DO RSL Red Retail". Its seven elements
    ''' include a red retail price, all twelve UPC digits and a logo image in place of the unit and
    ''' UPC2 fields.
    ''' </summary>
    Public Function AddRSLRedRetail(pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean

        Dim intVerID As Integer

        Dim lstrSQL As String
        Dim strType = "RSL"
        ' Like the Avery name, this layout name contains no apostrophe and no marker text, so it
        ' passes through the string splicing unchanged.
        Dim strName = "DO RSL Red Retail"

        Dim strFNT As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"

        Dim intLoc As Integer = 0

        Try
            Using lCN As New SQLiteConnection(StrConn)
                lCN.Open()
                Dim lCMD As SQLiteCommand = lCN.CreateCommand
                ' Transaction and rollback handling match AddRSLAvery5160: a failure in any of the
                ' seven element inserts also removes the version row.
                Dim lTran As SQLiteTransaction = lCN.BeginTransaction

                Using lTrans As SQLiteTransaction = lTran
                    Try
                        lstrSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) " _
                            & "VALUES (:S, ':T',':N') "

                        lstrSQL = lstrSQL.Replace(":S", pintSheetID)
                        lstrSQL = lstrSQL.Replace(":T", strType)
                        lstrSQL = lstrSQL.Replace(":N", strName)
                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lCMD.CommandText = "SELECT last_insert_rowid()"
                        ' This id is spliced into the template once below, so all seven element
                        ' rows of this layout share it.
                        intVerID = CInt(lCMD.ExecuteScalar)

                        lstrSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, " _
                    & "FontSize, FontColor, Width, Height, Bold, Align) " _
                    & "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"

                        lstrSQL = lstrSQL.Replace(":ID", intVerID)
                        lstrSQL = lstrSQL.Replace(":FNT", strFNT)
                        lstrSQL = lstrSQL.Replace(":B", strBold)

                        ' The template copy is reset before each element, exactly as in
                        ' AddRSLAvery5160.
                        Dim lSQL = lstrSQL


                        'Product Description
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item Description")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        ' This layout uses font size 6 and height 8 for the description, one
                        ' smaller than the Avery layout, so the line covers Y 5 to 13.
                        lstrSQL = lstrSQL.Replace(":FS", 6)
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        lstrSQL = lstrSQL.Replace(":Y", 5)
                        lstrSQL = lstrSQL.Replace(":W", 134)
                        lstrSQL = lstrSQL.Replace(":H", 8)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        'item#
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-CDREAN8")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 8)
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        ' The item number moves up to Y 20 and covers Y 20 to 45, which keeps it
                        ' above the logo at Y 60.
                        lstrSQL = lstrSQL.Replace(":Y", 20)
                        lstrSQL = lstrSQL.Replace(":W", 70)
                        lstrSQL = lstrSQL.Replace(":H", 25)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-FirstFour")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 10)
                        ' FirstFour and LastFour move up to Y 40, so the pair covers Y 40 to 49.
                        lstrSQL = lstrSQL.Replace(":Y", 40)
                        lstrSQL = lstrSQL.Replace(":W", 30)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-LastFour")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 45)
                        lstrSQL = lstrSQL.Replace(":Y", 40)
                        lstrSQL = lstrSQL.Replace(":W", 30)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        'Retail Price 
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' Retail Price takes the place of the Avery layout's U2Price field and
                        ' keeps its red colour, size 15 and height 19.
                        lstrSQL = lstrSQL.Replace(":FLD", "Retail Price")
                        lstrSQL = lstrSQL.Replace(":FC", "Red")
                        lstrSQL = lstrSQL.Replace(":FS", 15)
                        ' Right-aligned within X 85 to 135 (85 + 50).
                        lstrSQL = lstrSQL.Replace(":X", 85)
                        lstrSQL = lstrSQL.Replace(":Y", 33)
                        lstrSQL = lstrSQL.Replace(":W", 50)
                        lstrSQL = lstrSQL.Replace(":H", 19)
                        lstrSQL = lstrSQL.Replace(":A", "R")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "UPC#-AllTwelve")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 6)
                        ' The twelve-digit UPC box covers X 80 to 150 and Y 20 to 28. It starts
                        ' right of the item number box, which ends at X 75 (5 + 70), and reaches
                        ' past the price box's right edge at 135.
                        lstrSQL = lstrSQL.Replace(":X", 80)
                        lstrSQL = lstrSQL.Replace(":Y", 20)
                        lstrSQL = lstrSQL.Replace(":W", 70)
                        lstrSQL = lstrSQL.Replace(":H", 8)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        ' :L is already filled, so the ":L" inside this field text survives. The
                        ' later :A replacement finds no ":A" in it.
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' The field text carries the Graphic: prefix and a file name. It is stored
                        ' like any other field text, with the same font, colour and size columns
                        ' filled.
                        lstrSQL = lstrSQL.Replace(":FLD", "Graphic:LogoINW.jpg")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 8)
                        lstrSQL = lstrSQL.Replace(":X", 20)
                        ' The logo box is 100 by 20 from X 20, Y 60, so it covers X 20 to 120 and
                        ' Y 60 to 80, below every other element of this layout.
                        lstrSQL = lstrSQL.Replace(":Y", 60)
                        lstrSQL = lstrSQL.Replace(":W", 100)
                        lstrSQL = lstrSQL.Replace(":H", 20)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        ' Commit after the seventh insert. Loc runs 1 to 7 for this version.
                        lTrans.Commit()

                    Catch Ex As Exception
                        mstrError = Ex.Message
                        lTrans.Rollback()
                        ' Rethrow so the outer Catch logs and returns False, instead of execution
                        ' falling through to Return True.
                        Throw
                    End Try
                End Using
                lTran.Dispose()
                lCMD.Dispose()
                lCMD = Nothing
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            ' mstrError ends up holding the outer message. When the failure came from an insert,
            ' this is the same text the inner Catch stored.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same layout as AddRSLRedRetail, except the price field is "Retail Price-X0" at X 80 and the
    ''' logo sits at Y 50 instead of 60.
    ''' </summary>
    Public Function AddRSLRedRetailb(pintSheetID As Integer, pintLabWidthPixels As Single) As Boolean

        Dim intVerID As Integer

        Dim lstrSQL As String
        Dim strType = "RSL"
        ' The name differs from AddRSLRedRetail only by the trailing b. Neither method looks for
        ' an existing name, so each call adds a new version for the sheet.
        Dim strName = "DO RSL Red Retailb"

        Dim strFNT As String = "Arial"
        Dim strFontColor As String = "Black"
        Dim strBold As String = "N"

        Dim intLoc As Integer = 0

        Try
            Using lCN As New SQLiteConnection(StrConn)
                lCN.Open()
                Dim lCMD As SQLiteCommand = lCN.CreateCommand
                ' Same single-transaction pattern as the other two methods: all rows commit
                ' together or none remain.
                Dim lTran As SQLiteTransaction = lCN.BeginTransaction

                Using lTrans As SQLiteTransaction = lTran
                    Try
                        lstrSQL = "INSERT INTO LabelVersions ( SheetID, Type, Name) " _
                            & "VALUES (:S, ':T',':N') "

                        lstrSQL = lstrSQL.Replace(":S", pintSheetID)
                        lstrSQL = lstrSQL.Replace(":T", strType)
                        lstrSQL = lstrSQL.Replace(":N", strName)
                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lCMD.CommandText = "SELECT last_insert_rowid()"
                        ' The id must be read before any element insert, because each of those
                        ' inserts changes what last_insert_rowid returns on this connection.
                        intVerID = CInt(lCMD.ExecuteScalar)

                        lstrSQL = "INSERT INTO LabelVersionData (VersionID, Field, Loc, XPos, YPos, Font, " _
                    & "FontSize, FontColor, Width, Height, Bold, Align) " _
                    & "VALUES (:ID, ':FLD', :L, :X, :Y, ':FNT', :FS, ':FC', :W, :H, ':B', ':A' )"

                        lstrSQL = lstrSQL.Replace(":ID", intVerID)
                        lstrSQL = lstrSQL.Replace(":FNT", strFNT)
                        lstrSQL = lstrSQL.Replace(":B", strBold)

                        Dim lSQL = lstrSQL

                        'Product Description
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item Description")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        ' The description, item number and the FirstFour/LastFour pair use the
                        ' same font sizes and boxes as AddRSLRedRetail.
                        lstrSQL = lstrSQL.Replace(":FS", 6)
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        lstrSQL = lstrSQL.Replace(":Y", 5)
                        lstrSQL = lstrSQL.Replace(":W", 134)
                        lstrSQL = lstrSQL.Replace(":H", 8)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        'item#
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-CDREAN8")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 8)
                        lstrSQL = lstrSQL.Replace(":X", 5)
                        lstrSQL = lstrSQL.Replace(":Y", 20)
                        lstrSQL = lstrSQL.Replace(":W", 70)
                        lstrSQL = lstrSQL.Replace(":H", 25)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-FirstFour")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 10)
                        lstrSQL = lstrSQL.Replace(":Y", 40)
                        lstrSQL = lstrSQL.Replace(":W", 30)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Item#-LastFour")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 7)
                        lstrSQL = lstrSQL.Replace(":X", 45)
                        lstrSQL = lstrSQL.Replace(":Y", 40)
                        lstrSQL = lstrSQL.Replace(":W", 30)
                        lstrSQL = lstrSQL.Replace(":H", 9)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        'Retail Price 
                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        ' Only the field text and the X position differ from the price element of
                        ' AddRSLRedRetail. The colour, size, box height and right alignment are
                        ' the same.
                        lstrSQL = lstrSQL.Replace(":FLD", "Retail Price-X0")
                        lstrSQL = lstrSQL.Replace(":FC", "Red")
                        lstrSQL = lstrSQL.Replace(":FS", 15)
                        ' Right-aligned within X 80 to 130 (80 + 50), 5 further left than in
                        ' AddRSLRedRetail.
                        lstrSQL = lstrSQL.Replace(":X", 80)
                        lstrSQL = lstrSQL.Replace(":Y", 33)
                        lstrSQL = lstrSQL.Replace(":W", 50)
                        lstrSQL = lstrSQL.Replace(":H", 19)
                        lstrSQL = lstrSQL.Replace(":A", "R")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "UPC#-AllTwelve")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 6)
                        ' The UPC box is unchanged at X 80 to 150 and Y 20 to 28, so its left edge
                        ' now lines up with the price box's X 80.
                        lstrSQL = lstrSQL.Replace(":X", 80)
                        lstrSQL = lstrSQL.Replace(":Y", 20)
                        lstrSQL = lstrSQL.Replace(":W", 70)
                        lstrSQL = lstrSQL.Replace(":H", 8)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        lstrSQL = lSQL
                        intLoc += 1
                        lstrSQL = lstrSQL.Replace(":L", intLoc)
                        lstrSQL = lstrSQL.Replace(":FLD", "Graphic:LogoINW.jpg")
                        lstrSQL = lstrSQL.Replace(":FC", strFontColor)
                        lstrSQL = lstrSQL.Replace(":FS", 8)
                        lstrSQL = lstrSQL.Replace(":X", 20)
                        ' The logo moves up to Y 50, covering Y 50 to 70. Its box now starts above
                        ' the price box's bottom edge at 52, and the two share X 80 to 120.
                        lstrSQL = lstrSQL.Replace(":Y", 50)
                        lstrSQL = lstrSQL.Replace(":W", 100)
                        lstrSQL = lstrSQL.Replace(":H", 20)
                        lstrSQL = lstrSQL.Replace(":A", "L")

                        lCMD.CommandText = lstrSQL
                        lCMD.ExecuteNonQuery()

                        ' Commit makes this third layout version permanent, with Loc again running
                        ' 1 to 7.
                        lTrans.Commit()

                    Catch Ex As Exception
                        mstrError = Ex.Message
                        lTrans.Rollback()
                        ' Rethrow hands the failure to the outer Catch, as in the other two
                        ' methods.
                        Throw
                    End Try
                End Using
                lTran.Dispose()
                lCMD.Dispose()
                lCMD = Nothing
            End Using
            ' True is returned only after Commit and the disposal steps completed without an
            ' exception.
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : AddRSLVersion1 " & mstrError)
            ' False is returned with mstrError set. When the failure came before Commit, the
            ' rollback left no rows from this call.
            Return False
        End Try
    End Function

End Class
