Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Data.SQLite
Imports System.IO
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Public Class ClsSQLDatabase



#Region "Common Routines"

    ''' <summary>
    ''' Loads ITEMS table from a data file
    ''' </summary>
    Public Function LoadItemsFromFile(ByVal pstrPathFile As String) As Boolean 'pstrPathFile full path to file

        ' The load and the index build run in sequence, and the indexes are built only when the
        ' load reports success. A False from either step, or any exception, makes the whole call
        ' return False. The last error text is kept in mstrError, so callers can read why it
        ' failed.
        Try

            ' If InternalLoadItemsFromFile returns False, CreateItemIndexes is never called and
            ' its False result passes straight through. The return value is then the index result,
            ' so a full load can still report False if the third index fails to build.
            LoadItemsFromFile = InternalLoadItemsFromFile(pstrPathFile)
            If LoadItemsFromFile Then LoadItemsFromFile = CreateItemIndexes()

        Catch ex As Exception

            ' Only exceptions that escape both helpers land here, since each helper catches its
            ' own errors. The message is logged with the routine name as a prefix.
            mstrError = ex.Message
            AddToLog(" *** : LoadItemsFromFile " & mstrError)
            LoadItemsFromFile = False

        End Try

    End Function

    ''' <summary>
    ''' Loads ITEMS rows from a fixed-width text file, one record per line, inside a single
    ''' transaction, or hands off to the JSON loader first. Each line is cut into 35 fields using
    ''' the widths in modDEPGlobals.strIDTColumnLength. Only lines whose first field is "IB" become
    ''' rows. The method returns True when the file was read through, even if some rows failed to
    ''' insert.
    ''' </summary>
    Private Function InternalLoadItemsFromFile(ByVal pstrPathFile As String) As Boolean 'pstrPathFile full path to file

        ' mintPos is the start offset of the current field in the line, and mintLenRec is that
        ' field's width. Both carry over from one field to the next, because each field starts
        ' where the previous one ended.
        Dim mintPos As Integer
        Dim mintLenRec As Integer
        Dim mstrInputData As String
        Dim mstrWhse As String
        Dim mstrItemNum As String = ""
        Dim mstrSQL As String
        Dim mstrLastSQL As String
        Dim mintDEPItem As Integer
        Dim mstrText As String

        ' IndexOf must be greater than zero, so ".JS" anywhere after the first character sends the
        ' path to the JSON loader first, and ".JSON" matches as well. If that load fails, the
        ' extension is swapped and the fixed-width parse runs, e.g. "C:\in\ITEMS.JS" becomes
        ' "C:\in\ITEMS.DAT". When the JSON load succeeds, the counters and the problem list come
        ' from PopulateItemDataTable.
        If pstrPathFile.ToUpper.IndexOf(".JS") > 0 Then
            If InternalLoadItemsFromJsonFile(pstrPathFile) Then
                InternalLoadItemsFromFile = True
                Exit Function
            Else
                'if load from json file failed, try opening the ".DAT" file.
                pstrPathFile = Path.ChangeExtension(pstrPathFile, ".DAT")
            End If
        End If

        ' The reader is declared outside the Try so the outer Catch can dispose it when anything
        ' after File.OpenText throws.
        Dim sr As StreamReader = Nothing
        Try

            ' These counters are reset for every load. mstrProblemItemLines is only appended to in
            ' this method, never cleared.
            mintItemLines = 0
            mintProblemItemLines = 0

            ' A missing or unreadable file throws here, and the outer Catch turns that into a
            ' False result and a log entry.
            sr = File.OpenText(pstrPathFile)

            ' Every insert goes through this one connection and one transaction, and Commit runs
            ' only after the loop. If an exception leaves the Using block before Commit, disposing
            ' the uncommitted SQLiteTransaction rolls back every row from this file.
            Using mcnDEP As New SQLiteConnection(StrConn)

                mcnDEP.Open()
                Dim cmdItems As SQLiteCommand = mcnDEP.CreateCommand
                ' A single transaction around all inserts also avoids a separate commit per row,
                ' which SQLite would otherwise do for each statement.
                Dim ts As SQLiteTransaction = mcnDEP.BeginTransaction()


                Using ts

                    ' Each value sits inside single quotes, so every placeholder becomes a text
                    ' literal once Replace substitutes the trimmed field text. Columns and
                    ' placeholders must stay in the same order, 34 of each.
                    mstrSQL = "INSERT INTO ITEMS (WHSE, " &
                "ItemNum, " &
                "Item, " &
                "UM1, " &
                 "UM2, " &
                "UM3, " &
                "UM4, " &
                "U1SS, " &
                "U2SS, " &
                "U3SS, " &
                "U4SS, " &
                "QM1, " &
                "QM2, " &
                "QM3, " &
                "QM4, " &
                "UPC1, " &
                "UPC2, " &
                "UPC3, " &
                "UPC4, " &
                "RTLPAK, " &
                "GUReturn, " &
                "SubItem, " &
                "QOH1, " &
                "QOH2, " &
                "QOH3, " &
                "QOH4, " &
                "Status, " &
                "StdSell, " &
                "SSUQOH, " &
                 "CatNum, " &
                "SCNum, " &
                "PCNum, " &
                "Brand, " &
                "PHNum) " &
                "VALUES (':W',':IN',':IM',':UM1',':UM2',':UM3',':UM4',':U1SS',':U2SS',':U3SS',':U4SS',':QM1',':QM2',':QM3',':QM4',':UPC1',':UPC2',':UPC3',':UPC4',':RP',':GR',':SI',':Q1',':Q2',':Q3',':Q4',':ST',':SS',':SQ',':CN',':SC',':PC',':BN',':PH'); "

                    ' mstrLastSQL keeps the untouched template. Each line starts again from it,
                    ' because Replace consumes the placeholders in mstrSQL.
                    mstrLastSQL = mstrSQL

                    Try

                        ' Peek returns -1 at end of stream, so the last line is read even without
                        ' a trailing newline. Empty lines are skipped without touching either
                        ' counter.
                        Do Until sr.Peek = -1

                            mintPos = 0
                            mstrInputData = sr.ReadLine()

                            ' Only a line with characters reaches the field loop. A zero-length
                            ' line falls straight to the next Loop iteration.
                            If mstrInputData.Length <> 0 Then ' Only process if input data has characters.

                                ' The template is restored before each line, and the warehouse and
                                ' item number are cleared. A failed insert therefore reports only
                                ' values from the current line.
                                mstrSQL = mstrLastSQL
                                mstrWhse = ""
                                mstrItemNum = ""

                                ' Field 0 is the record type check. Fields 1 to 34 each fill one
                                ' placeholder in the Select Case below, in the same order as the
                                ' INSERT columns.
                                For mintDEPItem = 0 To 34

                                    ' The first field is read from offset 0. A line too short to
                                    ' hold it throws, and GoTo ProblemEnd ends the whole file
                                    ' there, though rows inserted so far are still committed.
                                    If mintDEPItem = 0 Then

                                        Try

                                            mintLenRec = Val(modDEPGlobals.strIDTColumnLength(mintDEPItem))
                                            mstrText = mstrInputData.Substring(mintPos, mintLenRec)
                                            mstrText = mstrText.PadLeft(mintLenRec)

                                            ' A record whose type trims to anything other than
                                            ' "IB" is skipped entirely, with no insert and no
                                            ' count.
                                            If mstrText.Trim <> "IB" Then

                                                GoTo NextRecord

                                            End If

                                        Catch ex As Exception

                                            GoTo ProblemEnd

                                        End Try
                                    Else

                                        Try

                                            ' The offset advances by the previous field's width
                                            ' before the new width is read. For example, with
                                            ' widths 2, 3 and 6, field 1 starts at 2 and field 2
                                            ' starts at 5.
                                            mintPos = mintPos + mintLenRec
                                            mintLenRec = Val(modDEPGlobals.strIDTColumnLength(mintDEPItem))
                                            mstrText = mstrInputData.Substring(mintPos, mintLenRec)
                                            mstrText = mstrText.PadLeft(mintLenRec)

                                        Catch ex As Exception

                                            ' A field that runs past the end of the line becomes
                                            ' "?", which trims to "?" in its column, so short
                                            ' lines still insert a row. mintPos keeps advancing,
                                            ' so every later field on that line also becomes "?".
                                            mstrText = "?"
                                            mstrText = mstrText.PadLeft(mintLenRec)

                                        End Try

                                    End If

                                    'remove embedded coma & single quote, as it will confuse SQL
                                    mstrText = mstrText.Replace(",", ".")
                                    ' For example, 12,5 becomes 12.5 and O'NEIL becomes O.NEIL, so
                                    ' no quote can end the surrounding SQL literal early.
                                    mstrText = mstrText.Replace("'", ".")

                                    ' Each field index fills exactly one placeholder with its
                                    ' trimmed text. mstrWhse keeps the untrimmed warehouse field,
                                    ' which is what appears in the problem list.
                                    Select Case mintDEPItem

                                        Case 1
                                            mstrWhse = mstrText
                                            mstrSQL = mstrSQL.Replace(":W", mstrText.Trim)
                                        Case 2
                                            mstrItemNum = mstrText.Trim
                                            mstrSQL = mstrSQL.Replace(":IN", mstrText.Trim)
                                        Case 3
                                            mstrSQL = mstrSQL.Replace(":IM", mstrText.Trim)
                                        Case 4
                                            mstrSQL = mstrSQL.Replace(":UM1", mstrText.Trim)
                                        Case 5
                                            mstrSQL = mstrSQL.Replace(":UM2", mstrText.Trim)
                                        Case 6
                                            mstrSQL = mstrSQL.Replace(":UM3", mstrText.Trim)
                                        Case 7
                                            mstrSQL = mstrSQL.Replace(":UM4", mstrText.Trim)
                                        Case 8
                                            mstrSQL = mstrSQL.Replace(":U1SS", mstrText.Trim)
                                        Case 9
                                            mstrSQL = mstrSQL.Replace(":U2SS", mstrText.Trim)
                                        Case 10
                                            mstrSQL = mstrSQL.Replace(":U3SS", mstrText.Trim)
                                        Case 11
                                            mstrSQL = mstrSQL.Replace(":U4SS", mstrText.Trim)
                                        Case 12
                                            mstrSQL = mstrSQL.Replace(":QM1", mstrText.Trim)
                                        Case 13
                                            mstrSQL = mstrSQL.Replace(":QM2", mstrText.Trim)
                                        Case 14
                                            mstrSQL = mstrSQL.Replace(":QM3", mstrText.Trim)
                                        Case 15
                                            mstrSQL = mstrSQL.Replace(":QM4", mstrText.Trim)
                                        Case 16
                                            mstrSQL = mstrSQL.Replace(":UPC1", mstrText.Trim)
                                        Case 17
                                            mstrSQL = mstrSQL.Replace(":UPC2", mstrText.Trim)
                                        Case 18
                                            mstrSQL = mstrSQL.Replace(":UPC3", mstrText.Trim)
                                        Case 19
                                            mstrSQL = mstrSQL.Replace(":UPC4", mstrText.Trim)
                                        Case 20
                                            'Field went from 15 to 60 in Item record but Summary is still at 15.RTLKPAK sometimes comes in as 60 spaces and null out other fields. QUICK FIX
                                            If mstrText.Trim = "_!_NULL_!_" Then
                                                ' When the field trims to the marker "_!_NULL_!_",
                                                ' RTLPAK is stored as a single space instead of the
                                                ' marker text.
                                                mstrSQL = mstrSQL.Replace(":RP", " ")
                                            Else
                                                mstrSQL = mstrSQL.Replace(":RP", mstrText.Trim)
                                            End If
                                        Case 21
                                            mstrSQL = mstrSQL.Replace(":GR", mstrText.Trim)
                                        Case 22
                                            mstrSQL = mstrSQL.Replace(":SI", mstrText.Trim)
                                        Case 23
                                            mstrSQL = mstrSQL.Replace(":Q1", mstrText.Trim)
                                        Case 24
                                            mstrSQL = mstrSQL.Replace(":Q2", mstrText.Trim)
                                        Case 25
                                            mstrSQL = mstrSQL.Replace(":Q3", mstrText.Trim)
                                        Case 26
                                            mstrSQL = mstrSQL.Replace(":Q4", mstrText.Trim)
                                        Case 27
                                            mstrSQL = mstrSQL.Replace(":ST", mstrText.Trim)
                                        Case 28
                                            mstrSQL = mstrSQL.Replace(":SS", mstrText.Trim)
                                        Case 29
                                            mstrSQL = mstrSQL.Replace(":SQ", mstrText.Trim)
                                        ' When ObjSettings.BlnCatExcluded returns True for the
                                        ' category, the jump to NextRecord drops the whole line
                                        ' before the insert. Excluded lines count as neither
                                        ' loaded nor problem lines.
                                        Case 30
                                            'Exclude rows in ITEMS based on the CatNum value.
                                            If ObjSettings.BlnCatExcluded(mstrText.Trim) Then GoTo NextRecord
                                            mstrSQL = mstrSQL.Replace(":CN", mstrText.Trim)
                                        Case 31
                                            mstrSQL = mstrSQL.Replace(":SC", mstrText.Trim)
                                        Case 32
                                            mstrSQL = mstrSQL.Replace(":PC", mstrText.Trim)
                                        Case 33
                                            mstrSQL = mstrSQL.Replace(":BN", mstrText.Trim)
                                        Case 34
                                            mstrSQL = mstrSQL.Replace(":PH", mstrText.Trim)


                                    End Select

                                Next mintDEPItem

                                ' The insert runs on the shared transaction opened above, so a
                                ' successful row is not durable until Commit at ProblemEnd.
                                Try

                                    cmdItems.CommandText = mstrSQL
                                    cmdItems.ExecuteNonQuery()
                                    mintItemLines += 1


                                Catch ex As Exception

                                    ' The error text is kept so a row failure still leaves a
                                    ' message in mstrError after the method returns True.
                                    mstrError = ex.Message

                                    ' Only the exact message "Database is not open" aborts the
                                    ' load. It is rethrown to the Catch below, which rethrows
                                    ' again, so nothing is committed and the outer Catch returns
                                    ' False. Any other insert error is recorded and the loop
                                    ' continues with the next line.
                                    If mstrError = "Database is not open" Then

                                        InternalLoadItemsFromFile = False
                                        Throw New Exception(mstrError)

                                    End If

                                    mintProblemItemLines += 1
                                    ' Each failed row adds a line in the form "*** " warehouse "-"
                                    ' item number, followed by a newline.
                                    mstrProblemItemLines = mstrProblemItemLines _
                                                            & "*** " & mstrWhse & "-" & mstrItemNum & " " & vbNewLine
                                End Try

                            End If

' NextRecord is where skipped record types and excluded categories land; it falls through to the
' next Loop iteration.
NextRecord:

                        Loop

' ProblemEnd is reached both by normal loop exit and by the jump for an unreadable first field.
' Either way the rows inserted so far are committed.
ProblemEnd:

                        ts.Commit()

                    Catch ex As Exception

                        ' The message is saved before the rethrow so the outer Catch and callers
                        ' both see it. The Using block then disposes the uncommitted transaction.
                        mstrError = ex.Message
                        Throw

                    End Try

                End Using

                ' ts was already disposed when its Using block ended. The command is disposed here
                ' before the connection closes.
                ts.Dispose()
                cmdItems.Dispose()
                cmdItems = Nothing

            End Using

            ' An error while closing the reader is recorded in mstrError but does not change the
            ' True result, because all rows are already committed.
            Try
                sr.Close()
                sr.Dispose()
                sr = Nothing

            Catch ex As Exception

                mstrError = ex.Message

            End Try

            InternalLoadItemsFromFile = True

        Catch ex As Exception

            ' This catches the open failure, rethrown insert errors and commit failures, disposes
            ' the reader if it was opened, and logs the message.
            mstrError = ex.Message
            InternalLoadItemsFromFile = False
            If sr IsNot Nothing Then sr.Dispose()
            AddToLog("*** " & mstrError)
        End Try

    End Function

    ''' <summary>
    ''' The JSON load is delegated to PopulateItemDataTable, and any exception that escapes is
    ''' turned into False with a log entry. A False result makes the caller fall back to the .DAT
    ''' file.
    ''' </summary>
    Private Function InternalLoadItemsFromJsonFile(ByVal pstrPathFile As String) As Boolean 'pstrPathFile full path to file

        Try
            Dim dt As New DataTable
            InternalLoadItemsFromJsonFile = PopulateItemDataTable(pstrPathFile, dt)
        Catch ex As Exception
            mstrError = ex.Message
            InternalLoadItemsFromJsonFile = False
            AddToLog("*** " & mstrError)
        End Try
    End Function


    ''' <summary>
    ''' Reads a whole JSON file and, for each element under the "items" key, builds one INSERT with
    ''' 50 columns. Each row is committed in its own connection and transaction, so one bad item
    ''' does not undo the others. After all items, the count of inserted rows is written into the
    ''' Files table. Returns True unless reading, parsing or the "Database is not open" case throws.
    ''' </summary>
    Public Function PopulateItemDataTable(ByVal pstrPathFile As String, target As DataTable, Optional settings As JsonSerializerSettings = Nothing) As Boolean

        'get a number of records (JSON objects) from a JSON file.   Don't build a dataTable because items and merch have to arrive and be inserted
        'in the DB at the same time
        Try
            Dim mstrWhse As String
            Dim mstrItem As String = ""

            Dim mstrSQL As String
            Dim mstrLastSQL As String
            Dim mstrCurrentSQL As String

            ' The whole file is read into memory at once, because Newtonsoft's DeserializeObject
            ' below parses from a string.
            Dim sr As New StreamReader(pstrPathFile)

                Dim jFileContents As String = sr.ReadToEnd()
                sr.Close()

                ' These are the same first 34 columns as the fixed-width loader. The closing
                ' parenthesis is left off so the 16 extra columns can be appended.
                mstrLastSQL = "INSERT INTO ITEMS (WHSE, " &
            "ItemNum, " &
            "Item, " &
            "UM1, " &
             "UM2, " &
            "UM3, " &
            "UM4, " &
            "U1SS, " &
            "U2SS, " &
            "U3SS, " &
            "U4SS, " &
            "QM1, " &
            "QM2, " &
            "QM3, " &
            "QM4, " &
            "UPC1, " &
            "UPC2, " &
            "UPC3, " &
            "UPC4, " &
            "RTLPAK, " &
            "GUReturn, " &
            "SubItem, " &
            "QOH1, " &
            "QOH2, " &
            "QOH3, " &
            "QOH4, " &
            "Status, " &
            "StdSell, " &
            "SSUQOH, " &
             "CatNum, " &
            "SCNum, " &
            "PCNum, " &
            "Brand, " &
             "PHNum "
                ' These 16 columns exist only in the JSON path. The fixed-width loader never sets
                ' them.
                mstrLastSQL += ", " &
                                "MnfrNum, " &
                               "SubStatus, " &
                               "MinQty1, " &
                               "MinQty2, " &
                               "MinQty3, " &
                               "MinQty4, " &
                               "MinMult1, " &
                               "MinMult2, " &
                               "MinMult3, " &
                               "MinMult4, " &
                               "MaxAllocQty, " &
                               "MaxAllocUnit, " &
                               "BkExclude, " &
                               "AuthReq, " &
                               "PreBkOnly, " &
                               "RtlBkExclude) "

                ' The first 34 quoted placeholders mirror the fixed-width template. The list is
                ' closed after the 16 extra placeholders that follow.
                mstrLastSQL += " VALUES (':W',':IN',':IM',':UM1',':UM2',':UM3',':UM4',':U1SS',':U2SS',':U3SS',':U4SS',':QM1',':QM2',':QM3',':QM4',':UPC1',':UPC2',':UPC3',':UPC4',':RP',':GR',':SI',':Q1',':Q2',':Q3',':Q4',':ST',':SS',':SQ',':CN',':SC',':PC',':BN',':PH' "

                mstrLastSQL += " ,':MN',':SBS',':MQ1',':MQ2',':MQ3',':MQ4',':MM1',':MM2',':MM3',':MM4',':MAQ',':MAU',':BKX',':AR',':PBO',':RBX'); "

                mstrCurrentSQL = mstrLastSQL


                ' The counters are reset for this load, and the Files update at the end uses
                ' mintItemLines.
                mintItemLines = 0
                mintProblemItemLines = 0

                'get to the items section
                Dim jsonObject As JObject
                ' An empty file makes DeserializeObject return Nothing. A document without an
                ' "items" key makes jsonObject("items") Nothing. In both cases the next line
                ' throws, and the method returns False through its Catch.
                jsonObject = Newtonsoft.Json.JsonConvert.DeserializeObject(Of JObject)(jFileContents)

                ' The enumerator walks the direct children of "items". For an array, each child is
                ' one item object, and each becomes one INSERT.
                Dim jitems As IEnumerator(Of JToken) = jsonObject("items").Children.GetEnumerator()

                Using jitems


                    While jitems.MoveNext()

                        Dim item As JToken = jitems.Current
                        Dim key As String = ""
                        Dim val As String = ""
                        ' Each item starts from the full template, so no value from a previous
                        ' item can carry over.
                        mstrCurrentSQL = mstrLastSQL

                        ' Each item is serialized back to text and tokenized again. That way every
                        ' property arrives as a PropertyName token followed by its value token.
                        Using reader As JsonReader = New JsonTextReader(New StringReader(item.ToString()))

                            'loop through each of the fields in the table here
                            Do

                                ' On the first pass the reader has not read yet, and start or end
                                ' object tokens have no value, so reader.Value.ToString throws.
                                ' The empty Catch swallows that and Loop While reader.Read moves
                                ' on. In effect only tokens that carry a value reach the Select
                                ' Case.
                                Try

                                    val = reader.Value.ToString
                                    ' The property name is remembered in key, and the value token
                                    ' that follows is matched against it. Unknown keys match no
                                    ' Case and are ignored.
                                    If reader.TokenType = JsonToken.PropertyName Then
                                        key = reader.Value.ToString
                                        val = ""
                                    Else
                                        'escape embedded single quotes for SQL
                                        val = val.Replace("'", "''")

                                        ' Quotes are doubled here instead of turned into periods
                                        ' as in the .DAT loader. For example, O'NEIL is stored as
                                        ' O'NEIL through the literal 'O''NEIL'.
                                        Select Case key

                                            Case "whse"
                                                ' mstrWhse and mstrItem are kept only for the
                                                ' problem list if this item's insert fails.
                                                mstrWhse = val
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":W", val)
                                            Case "item"
                                                mstrItem = val
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":IN", val)
                                            Case "desc"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":IM", val)
                                            Case "um1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UM1", val)
                                            Case "um2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UM2", val)
                                            Case "um3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UM3", val)
                                            Case "um4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UM4", val)
                                            Case "sellsts1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":U1SS", val)
                                            Case "sellsts2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":U2SS", val)
                                            Case "sellsts3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":U3SS", val)
                                            Case "sellsts4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":U4SS", val)
                                            Case "mult1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":QM1", val)
                                            Case "mult2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":QM2", val)
                                            Case "mult3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":QM3", val)
                                            Case "mult4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":QM4", val)
                                            Case "upc1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UPC1", val)
                                            Case "upc2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UPC2", val)
                                            Case "upc3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UPC3", val)
                                            Case "upc4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":UPC4", val)
                                            Case "rpackdesc"
                                                ' The marker "_!_NULL_!_" is stored as a single
                                                ' space, the same as in the fixed-width loader.
                                                If val = "_!_NULL_!_" Then
                                                    mstrCurrentSQL = mstrCurrentSQL.Replace(":RP", " ")
                                                Else
                                                    mstrCurrentSQL = mstrCurrentSQL.Replace(":RP", val)
                                                End If
                                            Case "guarrtn"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":GR", val)
                                            Case "subitmno"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":SI", val)
                                            Case "qoh1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":Q1", val)
                                            Case "qoh2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":Q2", val)
                                            Case "qoh3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":Q3", val)
                                            Case "qoh4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":Q4", val)
                                            Case "ibsts"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":ST", val)
                                            Case "ssu"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":SS", val)
                                            Case "ssuqoh"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":SQ", val)
                                            ' When BlnCatExcluded returns True, the jump to
                                            ' NextRecord leaves the Using block, which disposes
                                            ' the reader, and the item is skipped with no insert
                                            ' and no count. Fields read before "catno" are
                                            ' discarded with it.
                                            Case "catno"
                                                'Exclude rows in ITEMS based on the CatNum value.
                                                If ObjSettings.BlnCatExcluded(val) Then GoTo NextRecord
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":CN", val)
                                            Case "sclass"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":SC", val)
                                            Case "pclass"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":PC", val)
                                            Case "brand"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":BN", val)
                                            Case "pheading"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":PH", val)
                                            ' This value is read but fills no placeholder.
                                            Case "itemnz"
                                                'ignore.  This is just a helper where the original database insists the item number have a space in it


                                                'NEW JSON TAGS
                                            Case "mfrnum"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MN", val)
                                            Case "substs"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":SBS", val)
                                            Case "minqty1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MQ1", val)
                                            Case "minqty2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MQ2", val)
                                            Case "minqty3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MQ3", val)
                                            Case "minqty4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MQ4", val)
                                            Case "minmult1"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MM1", val)
                                            Case "minmult2"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MM2", val)
                                            Case "minmult3"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MM3", val)
                                            Case "minmult4"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MM4", val)
                                            Case "maxallocqty"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MAQ", val)
                                            Case "maxallocunit"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":MAU", val)
                                            Case "bkexcl"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":BKX", val)
                                            Case "authreq"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":AR", val)
                                            Case "pbkonly"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":PBO", val)
                                            Case "retlblexcl"
                                                mstrCurrentSQL = mstrCurrentSQL.Replace(":RBX", val)



                                        End Select

                                    End If


                                Catch ex As Exception
                                End Try
                            Loop While reader.Read

                        End Using


                        ' Any property missing from the item leaves its placeholder in the
                        ' statement. The cleanup blanks it, so that column is inserted as an empty
                        ' string, e.g. ':UPC4' becomes ''.
                        mstrCurrentSQL = CleanUpItemSQL(mstrCurrentSQL)


                        ' A new connection and transaction are opened for each item. This costs
                        ' more per row, but a failed insert can be rolled back without losing the
                        ' items already committed.
                        Using connection As New SQLiteConnection(StrConn)
                            connection.Open()
                            Dim command As SQLiteCommand = connection.CreateCommand
                            Dim ts As SQLiteTransaction = connection.BeginTransaction()

                            Using ts
                                Try
                                    command.CommandText = mstrCurrentSQL
                                    command.ExecuteNonQuery()
                                    ts.Commit()
                                    mintItemLines += 1
                                Catch ex As Exception

                                    mstrError = ex.Message

                                    ' As in the fixed-width loader, only the "Database is not
                                    ' open" message aborts the whole file. It is rethrown to the
                                    ' method's Catch, which returns False, and items committed
                                    ' before it stay in ITEMS.
                                    If mstrError = "Database is not open" Then

                                        PopulateItemDataTable = False
                                        Throw New Exception(mstrError)

                                    End If

                                    ' Any other failure rolls back just this item, adds "*** "
                                    ' warehouse "-" item to the problem list, and moves on to the
                                    ' next item.
                                    ts.Rollback()
                                    mintProblemItemLines += 1
                                    mstrProblemItemLines = mstrProblemItemLines _
                                                            & "*** " & mstrWhse & "-" & mstrItem & " " & vbNewLine
                                    Exit Try


                                End Try


                            End Using

                        End Using

' NextRecord is the target for excluded categories; it continues with the next element of "items".
NextRecord:

                    End While

                End Using

                ' The successful-row count is stored against the Files row named 'ITEMS.JS',
                ' whatever the actual input path was. The statement changes nothing when no such
                ' row exists.
                Using con As New SQLiteConnection(StrConn)
                    con.Open()
                    Dim cmd = con.CreateCommand
                    cmd.CommandText = "Update Files Set Lines = " & mintItemLines.ToString & " where Filename = 'ITEMS.JS'"
                    cmd.ExecuteNonQuery()
                End Using

                ' True means the file was processed to the end. Individual rows may still have
                ' failed, as recorded in mintProblemItemLines.
                PopulateItemDataTable = True

        Catch ex As Exception

            ' This logs under the name PopulateDataTable. The return value is False even if many
            ' items were already committed.
            mstrError = ex.Message
            AddToLog(" *** : PopulateDataTable " & mstrError)
            PopulateItemDataTable = False

        End Try

    End Function

    ''' <summary>
    ''' Blanks every placeholder token still left in an INSERT built by PopulateItemDataTable, which
    ''' happens for fields the JSON item did not supply. Replacing a token that is absent leaves the
    ''' string unchanged, so filled values are untouched unless their text contains a token. On an
    ''' exception it returns whatever had been built so far.
    ''' </summary>
    Private Function CleanUpItemSQL(pstrSQL As String) As String

        CleanUpItemSQL = pstrSQL
        Try
            ' The template always has colons after position 0. A statement whose placeholders are
            ' all filled skips the replacements only if no value contains a colon either.
            If pstrSQL.IndexOf(":") > 0 Then

                ' Every token of the template is removed, the 34 shared ones and then the 16
                ' JSON-only ones. The quotes around each are left in place, giving empty text
                ' literals.
                CleanUpItemSQL = CleanUpItemSQL.Replace(":W", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":IN", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":IM", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UM1", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UM2", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UM3", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UM4", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":U1SS", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":U2SS", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":U3SS", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":U4SS", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":QM1", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":QM2", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":QM3", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":QM4", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UPC1", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UPC2", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UPC3", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":UPC4", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":RP", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":GR", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":SI", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":ST", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":Q1", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":Q2", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":Q3", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":Q4", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":SS", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":SQ", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":CN", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":SC", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":PC", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":BN", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":PH", "")

                CleanUpItemSQL = CleanUpItemSQL.Replace(":MN", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":SBS", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MQ1", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MQ2", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MQ3", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MQ4", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MM1", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MM2", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MM3", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MM4", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MAQ", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":MAU", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":BKX", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":AR", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":PBO", "")
                CleanUpItemSQL = CleanUpItemSQL.Replace(":RBX", "")

            Else

                CleanUpItemSQL = pstrSQL

            End If

        Catch ex As Exception

            mstrError = ex.Message
            AddToLog(mstrError)
        End Try

    End Function

    ''' <summary>
    ''' Builds three indexes on ITEMS, each on its own connection. A failure on the first two is
    ''' only logged and still allows True, while a failure on the third returns False. In SQLite,
    ''' CREATE INDEX without IF NOT EXISTS fails when an index of that name already exists, so a
    ''' repeated load logs those two messages.
    ''' </summary>
    Public Function CreateItemIndexes() As Boolean

        Dim mstrSQL As String

        Try

            Try

                Using mcnDEP As New SQLiteConnection(StrConn)

                    mcnDEP.Open()
                    Dim cmdBooks As SQLiteCommand = mcnDEP.CreateCommand
                    ' Besides the existing-index case, this unique index cannot be built if ITEMS
                    ' holds two rows with the same Whse and ItemNum. It then fails with a logged
                    ' message only.
                    mstrSQL = "CREATE UNIQUE INDEX [IDX_ITEMS_Whse_ItemNum] ON [ITEMS] ( " &
                    " [Whse]  asc, " &
                    " [ItemNum]  asc " &
                    " )"

                    cmdBooks.CommandText = mstrSQL
                    cmdBooks.ExecuteNonQuery()
                    cmdBooks.Dispose()

                End Using

            Catch ex As Exception

                mstrError = ex.Message
                AddToLog(" *** : Couldn't create whse: itemnum idex :" & mstrError)

            End Try


            Try


                Using mcnDEP As New SQLiteConnection(StrConn)

                    mcnDEP.Open()
                    Dim cmdBooks As SQLiteCommand = mcnDEP.CreateCommand
                    ' This index covers lookups by item number alone, across all warehouses.
                    mstrSQL = "CREATE INDEX  [IDX_ITEMS_ItemNum] ON [ITEMS] ( " &
                     " [ItemNum]  ASC " &
                     " )"

                    cmdBooks.CommandText = mstrSQL
                    cmdBooks.ExecuteNonQuery()
                    cmdBooks.Dispose()

                End Using

            Catch ex As Exception

                mstrError = ex.Message
                AddToLog(" *** : Couldn't create itemnum idex :" & mstrError)

            End Try

            ' Unlike the two above, a failure here is rethrown to the outer Catch. That makes
            ' CreateItemIndexes, and so LoadItemsFromFile, return False.
            Try


                Using mcnDEP As New SQLiteConnection(StrConn)

                    mcnDEP.Open()
                    Dim cmdBooks As SQLiteCommand = mcnDEP.CreateCommand
                    mstrSQL = "CREATE INDEX [IDX_ITEMS_Item] ON [ITEMS] ( " &
                     " [Item]  ASC " &
                     " )"

                    cmdBooks.CommandText = mstrSQL
                    cmdBooks.ExecuteNonQuery()
                    cmdBooks.Dispose()

                End Using

            Catch ex As Exception

                mstrError = ex.Message
                Throw New Exception(" *** : Couldn't create itemnum idex :" & mstrError)

            End Try

            ' Reached only when the third index was created. The first two may have failed and
            ' been logged.
            CreateItemIndexes = True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            CreateItemIndexes = False

        End Try

    End Function

#End Region


End Class
