' Maintains scan and customer data in the SQLite database at StrConn, and keeps an in-memory
' DataTable copy of each for callers. The cleanup routines delete class rows of each class type
' that no item row references any more. Scans are loaded from a JSON file or a fixed-width file
' into the SCANS table, one parameterised INSERT per record, and the UPC index is built after a
' successful load. ClearScans drops and recreates SCANS, so it is meant to run before a file load.
' Failures are stored in mstrError and written with AddToLog rather than thrown, and each method
' reports success through its Boolean result.
Imports NorleNo.modDEPGlobals
Imports System.Data.SQLite
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Collections.Generic

Partial Public Class ClsSQLDatabase
#Region "Data Cleanup"
    ''' <summary>
    ''' Runs the five class deletions through ObjSettings.ObjDatabase and collects a message for
    ''' each one that returns False. Each deletion logs its own SQL errors and still returns True,
    ''' so the combined exception here is raised only when an error escapes a deletion's inner
    ''' handler.
    ''' </summary>
    Function RemoveItemsInExcludedCategories() As Boolean
        Dim strError As String = ""
        Try
            If Not ObjSettings.ObjDatabase.RemoveCatsInExcludedCategories Then
                strError &= "Could not exclude cats. " & vbCrLf
            End If
            If Not ObjSettings.ObjDatabase.RemoveSCsInExcludedCategories Then
                strError &= "Could not exclude scs. " & vbCrLf
            End If
            If Not ObjSettings.ObjDatabase.RemovePCsInExcludedCategories Then
                strError &= "Could not exclude pcs. " & vbCrLf
            End If
            If Not ObjSettings.ObjDatabase.RemovePHsInExcludedCategories Then
                strError &= "Could not exclude phs. " & vbCrLf
            End If
            If Not ObjSettings.ObjDatabase.RemoveBRsInExcludedCategories Then
                strError &= "Could not exclude brs. " & vbCrLf
            End If
            ' Trim ignores the trailing line breaks, so only a real message raises the exception;
            ' the catch below turns it into a logged False result.
            If strError.Trim.Length > 0 Then
                Throw New Exception(strError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes 'IC' class rows whose clsnum matches no catnum in items. For example, with 'IC' rows
    ''' 10 and 20 and items using only catnum 10, row 20 is removed. Under SQL NOT IN rules, if any
    ''' catnum in items is NULL the condition matches nothing and no rows are deleted. The same
    ''' pattern is used by the four methods that follow.
    ''' </summary>
    Function RemoveCatsInExcludedCategories() As Boolean
        Dim strSQL As String = ""
        Try
            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand
                    strSQL = "Delete from classes where classtype = 'IC' and clsnum not in (select distinct catnum from items) "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                ' A failed delete is logged and swallowed here, so the method still returns True.
                mstrError = ex.Message
                AddToLog(" *** : Couldn't remove SCs :" & mstrError)
            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes 'SC' class rows whose clsnum is not used as an scnum by any item.
    ''' </summary>
    Function RemoveSCsInExcludedCategories() As Boolean
        Dim strSQL As String = ""
        Try
            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand
                    strSQL = "Delete from classes where classtype = 'SC' and clsnum not in (select distinct scnum from items) "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't remove SCs :" & mstrError)
            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes 'PC' class rows whose clsnum is not used as a pcnum by any item.
    ''' </summary>
    Function RemovePCsInExcludedCategories() As Boolean
        Dim strSQL As String = ""
        Try
            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand
                    strSQL = "Delete from classes where classtype = 'PC' and clsnum not in (select distinct pcnum from items) "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't remove PCs :" & mstrError)
            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes 'BR' class rows whose clsnum does not appear in the brand column of items.
    ''' </summary>
    Function RemoveBRsInExcludedCategories() As Boolean
        Dim strSQL As String = ""
        Try
            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand
                    strSQL = "Delete from classes where classtype = 'BR' and clsnum not in (select distinct brand from items) "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't remove BRs :" & mstrError)
            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes 'IH' class rows whose clsnum is not used as a phnum by any item.
    ''' </summary>
    Function RemovePHsInExcludedCategories() As Boolean
        Dim strSQL As String = ""
        Try
            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand
                    strSQL = "Delete from classes where classtype = 'IH' and clsnum not in (select distinct phnum from items) "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't remove PHs :" & mstrError)
            End Try
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
#End Region

#Region "SCANS - SBTScans Table"
    ''' <summary>
    ''' The getter creates an empty table on first access, so callers never get Nothing even before
    ''' any load.
    ''' </summary>
    Property DtScans As DataTable
        Get
            If mdtScans Is Nothing Then mdtScans = New DataTable
            Return mdtScans
        End Get
        Set(value As DataTable)
            mdtScans = value
        End Set
    End Property
    ''' <summary>
    ''' Counts the rows of the cached table and returns 0 before anything is loaded, because DtScans
    ''' creates an empty table.
    ''' </summary>
    ReadOnly Property IntScanCount As Integer
        Get
            Try
                Return DtScans.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Resets the cached table, then drops and recreates SCANS. Each of the three steps has its own
    ''' handler, so a failure in one step is logged and the following steps still run, and the
    ''' method returns True in every case.
    ''' </summary>
    Public Function ClearScans() As Boolean
        Dim strSQL As String = ""
        Try
            Try
                If mdtScans IsNot Nothing Then mdtScans = Nothing
                mdtScans = New DataTable
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't clear local data table :" & mstrError)
            End Try

            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand

                    ' In SQLite, DROP TABLE without IF EXISTS fails when the table is absent, for
                    ' example on a new database. That error is logged and the CREATE below still
                    ' runs. Dropping the table also drops IDX_SCANS_UPC, so CreateScanIndexes can
                    ' succeed after the next file load.
                    strSQL = "DROP Table ScanS "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't clear data table :" & mstrError)
            End Try
            Try
                Using conSQL As New SQLiteConnection(StrConn)
                    conSQL.Open()
                    Dim cmdSQL = conSQL.CreateCommand

                    ' Only UPC, ItemNum and Unit are NOT NULL. AddScanParameters supplies empty
                    ' strings rather than NULL, so inserts still satisfy these constraints when a
                    ' value is missing.
                    strSQL = "CREATE TABLE SCANS (" & _
                    "UPC varchar(15) NOT NULL , " & _
                    "ItemNum varchar(6) NOT NULL , " & _
                    "Unit varchar(1) NOT NULL , " & _
                    "EffDt varchar(8), " & _
                    "Seqno varchar(3), " & _
                    "Status varchar(1)); "
                    cmdSQL.CommandText = strSQL
                    cmdSQL.ExecuteNonQuery()
                    cmdSQL.Dispose()
                End Using
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog(" *** : Couldn't create data table :" & mstrError)
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the cached table with every SCANS row in UPC order. On failure the method returns
    ''' False and leaves the new, possibly partly filled table in place.
    ''' </summary>
    Public Function LoadScansFromDB() As Boolean
        Dim strSQL As String = ""
        Try

            If mdtScans IsNot Nothing Then mdtScans = Nothing
            mdtScans = New DataTable
            Dim intScanData As Integer = 0
            ' Adds six columns named by strSDTColumn(0) to strSDTColumn(5) before the load, so the
            ' table has those columns even when SCANS returns no rows.
            Do
                mdtScans.Columns.Add(strSDTColumn(intScanData))
                intScanData += 1
            Loop Until intScanData > 5
            Dim rdrSQL As SQLiteDataReader
            Using conSQL As New SQLiteConnection(StrConn)
                conSQL.Open()
                Dim cmdSQL = conSQL.CreateCommand
                strSQL = "SELECT * FROM Scans ORDER BY UPC "
                cmdSQL.CommandText = strSQL
                rdrSQL = cmdSQL.ExecuteReader
                ' DataTable.Load matches the reader's columns to the existing columns by name and
                ' adds any column that does not match.
                mdtScans.Load(rdrSQL)
                AddToLog(" Scans Loaded: " & mdtScans.Rows.Count)
                cmdSQL.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadScans " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the file and then builds the UPC index. Because CREATE INDEX has no IF NOT EXISTS, a
    ''' second load without ClearScans first returns False at the index step, even though the rows
    ''' were inserted.
    ''' </summary>
    Public Function LoadScansFromFile(ByVal pstrPathFile As String) As Boolean
        Try
            Dim blnPopulated As Boolean = InternalLoadScansFromFile(pstrPathFile)
            If blnPopulated Then
                blnPopulated = CreateScanIndexes()
            End If
            Return blnPopulated
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadScans " & mstrError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Tries JSON first for paths that contain ".JS", then reads the file as fixed-width text. Each
    ''' line is cut into six fields using the widths in strSDTColumnLength and inserted as one SCANS
    ''' row. Successful inserts are counted in mintScanLines and failed ones in
    ''' mintProblemScanLines, with a note for each failure appended to mstrProblemScanLines. It
    ''' returns False only when an error escapes the row handling, for example a missing file.
    ''' </summary>
    Private Function InternalLoadScansFromFile(ByVal pstrPathFile As String) As Boolean
        Dim strSQL As String = ""
        Dim strLine As String = ""
        Dim intStart As Integer = 0
        Dim strData As String = ""
        Dim intWidth As Integer = 0
        Dim strUpc As String = ""
        Dim strItem As String = ""
        Dim StrmSCans As StreamReader = Nothing
        Try
            ' Any path containing ".JS" in any case, but not at position 0, is tried as JSON
            ' first. If that returns False, the same path with the extension ".DAT" is read as
            ' fixed width.
            If pstrPathFile.ToUpper.IndexOf(".JS") > 0 Then
                Dim scansPopulated As Boolean = InternalLoadScansFromJsonFile(pstrPathFile)
                If scansPopulated = True Then
                    Return True
                Else
                    pstrPathFile = Path.ChangeExtension(pstrPathFile, ".DAT")
                End If
            End If
            ' The counters restart for every file, but mstrProblemScanLines is not cleared in this
            ' branch, so notes from earlier calls stay in it.
            mintScanLines = 0
            mintProblemScanLines = 0
            StrmSCans = File.OpenText(pstrPathFile)
            Using conSCANS As New SQLiteConnection(StrConn)
                conSCANS.Open()
                Dim cmdSCANS = conSCANS.CreateCommand
                ' All fixed-width rows share one transaction that is committed after the loop. If
                ' an error escapes the per-row catch, Commit is skipped and disposing the
                ' transaction rolls every row back, and the method returns False.
                Dim tnxSCANS = conSCANS.BeginTransaction
                Using tnxSCANS
                    strSQL = "INSERT INTO SCANS (UPC, ItemNum, Unit, EffDt, SeqNo, Status) VALUES (@UPC, @IN, @UN, @ED, @SN, @ST); "
                    Dim strInsertSQL As String = strSQL
                    Try
                        ' Peek returns -1 at end of stream, so the loop reads every line unless it
                        ' is left early by Exit Do.
                        Do While StrmSCans.Peek <> -1
                            intStart = 0
                            strLine = StrmSCans.ReadLine
                            ' Lines that are empty or contain only whitespace are skipped without
                            ' being counted as inserted or as problems.
                            If strLine.Trim.Length = 0 Then Continue Do
                            strSQL = strInsertSQL
                            Dim dicScanValues As New Dictionary(Of String, String)
                            strItem = ""
                            For intPos = 0 To 5
                                Select Case intPos
                                    Case 0 ' UPC
                                        Try
                                            ' Val on the width text gives 0 for non-numeric text,
                                            ' and Substring then returns an empty field.
                                            intWidth = CInt(Val(strSDTColumnLength(intPos)))
                                            strData = strLine.Substring(intStart, intWidth)
                                            strData = strData.PadLeft(intWidth)
                                            ' A line whose UPC field is blank is skipped, like an
                                            ' empty line.
                                            If strData.Trim.Length = 0 Then Continue Do
                                        Catch exSubstring As Exception
                                            ' A line too short for the UPC field ends the whole
                                            ' file read. The rows inserted before it are still
                                            ' committed below.
                                            Exit Do
                                        End Try
                                    Case Else
                                        Try
                                            ' Each field starts where the previous one ended. For
                                            ' example, widths of 15 then 6 give a second field
                                            ' read from positions 15 to 20.
                                            intStart += intWidth
                                            intWidth = CInt(Val(strSDTColumnLength(intPos)))
                                            strData = strLine.Substring(intStart, intWidth)
                                            strData = strData.PadLeft(intWidth)
                                        Catch exSubstring As Exception
                                            ' A line too short for a later field stores "?" for
                                            ' that field. PadLeft pads it to the field width and
                                            ' the trim below removes the padding again, so the row
                                            ' is still inserted.
                                            strData = "?"
                                            strData = strData.PadLeft(intWidth)
                                        End Try
                                End Select

                                ' Commas and apostrophes in every field become periods before the
                                ' value is stored.
                                strData = strData.Replace(",", ".")
                                strData = strData.Replace("'", ".")
                                Select Case intPos
                                    Case 0 ' UPC
                                        ' The UPC is kept untrimmed at its full field width, while
                                        ' the five other fields are trimmed. The problem note
                                        ' records this UPC first and then the trimmed item number.
                                        strItem = strData
                                        dicScanValues("@UPC") = strData
                                    Case 1 ' ItemNum
                                        strUpc = strData.Trim
                                        dicScanValues("@IN") = strData.Trim
                                    Case 2 ' Unit
                                        dicScanValues("@UN") = strData.Trim
                                    Case 3 ' Effective Date
                                        dicScanValues("@ED") = strData.Trim
                                    Case 4  'Sequence Number
                                        dicScanValues("@SN") = strData.Trim
                                    Case 5 ' Status

                                        dicScanValues("@ST") = strData.Trim
                                End Select
                            Next
                            ' A failed insert, such as a constraint error, is counted and noted,
                            ' and the loop moves on to the next line inside the same transaction.
                            Try
                                cmdSCANS.CommandText = strSQL
                                AddScanParameters(cmdSCANS, dicScanValues)
                                cmdSCANS.ExecuteNonQuery()
                                mintScanLines += 1
                            Catch exInsert As Exception
                                mstrError = exInsert.Message
                                mintProblemScanLines += 1
                                mstrProblemScanLines &= "*** " & strItem & "-" & strUpc & " " & vbCrLf
                            End Try
                        Loop
                        ' Commit runs once after the loop, so rows reach the database together. If
                        ' an exception is rethrown before this point, disposing the transaction
                        ' discards every row.
                        tnxSCANS.Commit()
                    Catch ex As Exception
                        mstrError = ex.Message
                        Throw
                    End Try
                End Using
                tnxSCANS.Dispose()
                cmdSCANS.Dispose()
                cmdSCANS = Nothing
            End Using
            Try
                StrmSCans.Close()
                StrmSCans.Dispose()
                StrmSCans = Nothing
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            If StrmSCans IsNot Nothing Then StrmSCans.Dispose()
            AddToLog("*** " & mstrError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns the result of PopulateScanDataTable. A False result makes the caller read the file
    ''' with a ".DAT" extension as fixed-width text.
    ''' </summary>
    Private Function InternalLoadScansFromJsonFile(ByVal pstrPathFile As String) As Boolean
        Try

            Dim dtScans As New DataTable()
            Return PopulateScanDataTable(pstrPathFile, dtScans)
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog("*** " & mstrError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The whole content of the file at pstrPathFile is read and parsed. The file must
    ''' be an object with an "items" array; without it the loop throws and the method returns False.
    ''' </summary>
    Function PopulateScanDataTable(pstrPathFile As String, target As DataTable, Optional settings As JsonSerializerSettings = Nothing) As Boolean
        Dim strSQL As String = ""
        Dim upc As String = ""
        Dim itm As String = ""
        Try
            ' The whole file is read into one string before parsing. A missing or unreadable file
            ' ends in the outer catch and returns False.
            Dim reader As StreamReader = New StreamReader(pstrPathFile)
            Dim requestOutput As String = reader.ReadToEnd()
            reader.Close()

            strSQL = "INSERT INTO SCANS (UPC, ItemNum, Unit, EffDt, SeqNo, Status) VALUES (@UPC, @IN, @UN, @ED, @SN, @ST); "
            Dim strInsertSQL As String = strSQL
            ' Unlike the fixed-width path, this path also clears the problem notes before loading.
            mintScanLines = 0
            mintProblemScanLines = 0
            mstrProblemScanLines = ""
            Dim jsonObject As JObject = JsonConvert.DeserializeObject(Of JObject)(requestOutput)
            ' Each element of the "items" array becomes one SCANS row. Other top-level properties
            ' are ignored.
            For Each child As JToken In jsonObject.Item("items").Children()
                Dim currentProperty As String = ""
                Dim currentValue As String = ""
                strSQL = strInsertSQL
                Dim dicScanValues As New Dictionary(Of String, String)
                Using r As New JsonTextReader(New StringReader(child.ToString))
                    ' Walks the element's tokens. A property name sets currentProperty, and the
                    ' value token that follows is stored under the matching parameter. Property
                    ' names outside the six listed are ignored.
                    Do
                        Try
                            ' Before the first Read, and on object start and end tokens, r.Value
                            ' is Nothing. ToString then throws, and the empty catch skips that
                            ' token.
                            currentValue = r.Value.ToString
                            If r.TokenType = JsonToken.PropertyName Then
                                currentProperty = r.Value.ToString
                                currentValue = ""
                            Else
                                Select Case currentProperty
                                    Case "upc"
                                        upc = currentValue
                                        ' Only the first value for each key is kept, so a repeated
                                        ' "upc" in one element does not replace the earlier one.
                                        ' upc and itm still take the latest value, for the problem
                                        ' note.
                                        If Not dicScanValues.ContainsKey("@UPC") Then dicScanValues("@UPC") = currentValue
                                    Case "item"
                                        itm = currentValue
                                        If Not dicScanValues.ContainsKey("@IN") Then dicScanValues("@IN") = itm
                                    Case "um"
                                        If Not dicScanValues.ContainsKey("@UN") Then dicScanValues("@UN") = currentValue
                                    Case "effdate"
                                        If Not dicScanValues.ContainsKey("@ED") Then dicScanValues("@ED") = currentValue
                                    Case "seq"
                                        If Not dicScanValues.ContainsKey("@SN") Then dicScanValues("@SN") = currentValue
                                    Case "sts"
                                        If Not dicScanValues.ContainsKey("@ST") Then dicScanValues("@ST") = currentValue
                                End Select
                            End If
                        Catch oOpe As Exception
                        End Try
                    Loop While r.Read()
                End Using

                ' Every item opens its own connection and commits its own transaction, so each
                ' successful row is saved even if a later item fails.
                Using conScans As New SQLiteConnection(StrConn)
                    conScans.Open()
                    Dim cmdScans = conScans.CreateCommand
                    Using tnxScans = conScans.BeginTransaction
                        Try
                            cmdScans.CommandText = strSQL
                            AddScanParameters(cmdScans, dicScanValues)
                            cmdScans.ExecuteNonQuery()
                            tnxScans.Commit()
                            mintScanLines += 1
                        Catch ex As Exception
                            mstrError = ex.Message
                            ' Only the exact message "Database is not open" stops the whole load.
                            ' The rethrown exception reaches the outer catch, which returns False.
                            If mstrError = "Database is not open" Then
                                PopulateScanDataTable = False
                                Throw New Exception(mstrError)
                            Else
                                ' Any other insert error rolls back this item's transaction, is
                                ' counted and noted, and loading continues with the next item.
                                tnxScans.Rollback()
                            End If
                            mintProblemScanLines += 1
                            mstrProblemScanLines &= "*** " & upc & "-" & itm & " " & vbCrLf
                        End Try
                    End Using
                End Using
            Next

            ' Stores the number of inserted rows in the Files row whose Filename is 'SCANS.JS'.
            ' The update runs only after every item has been processed.
            Using conScans As New SQLiteConnection(StrConn)
                conScans.Open()
                Dim cmdScans = conScans.CreateCommand
                cmdScans.CommandText = "Update Files Set Lines = " & mintScanLines.ToString & " where Filename = 'SCANS.JS'"
                cmdScans.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : PopulateScanDataTable " & mstrError)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Builds the six named parameters shared by the JSON and fixed-width inserts. Clearing first
    ''' lets one command object be reused for every row without duplicate names.
    ''' </summary>
    Private Sub AddScanParameters(ByVal pcmdSQL As SQLiteCommand, ByVal pdicValues As Dictionary(Of String, String))
        pcmdSQL.Parameters.Clear()
        For Each strName As String In New String() {"@UPC", "@IN", "@UN", "@ED", "@SN", "@ST"}
            Dim strValue As String = ""
            ' A missing or Nothing value becomes an empty string. An item with no "upc", for
            ' example, is inserted with UPC = '' instead of failing the NOT NULL constraint.
            If Not pdicValues.TryGetValue(strName, strValue) OrElse strValue Is Nothing Then strValue = ""
            pcmdSQL.Parameters.AddWithValue(strName, strValue)
        Next
    End Sub
    Private Function CleanUpScanSQL(ByVal pstrSQL As String) As String
        Dim strNewSQL As String = pstrSQL
        Try
            If pstrSQL.IndexOf(":") > 0 Then
                strNewSQL = strNewSQL.Replace(":UPC", "")
                strNewSQL = strNewSQL.Replace(":IN", "")
                strNewSQL = strNewSQL.Replace(":UN", "")
                strNewSQL = strNewSQL.Replace(":ED", "")
                strNewSQL = strNewSQL.Replace(":SN", "")
                strNewSQL = strNewSQL.Replace(":ST", "")
            Else
                strNewSQL = pstrSQL
            End If
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
        End Try

        Return strNewSQL
    End Function
    ''' <summary>
    ''' Builds the ascending index on SCANS.UPC and returns False if the index already exists or
    ''' SCANS is missing.
    ''' </summary>
    Public Function CreateScanIndexes() As Boolean
        Dim strSQL As String = ""
        Try
            Using conSQL As New SQLiteConnection(StrConn)
                conSQL.Open()
                Dim cmdSQL = conSQL.CreateCommand
                strSQL = "CREATE INDEX [IDX_SCANS_UPC] ON [SCANS] ( [UPC] ASC )"
                cmdSQL.CommandText = strSQL
                cmdSQL.ExecuteNonQuery()
                cmdSQL.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : Couldn't create upc idex :" & mstrError)
            Return False
        End Try
    End Function
#End Region

#Region "CUSTOMERS - CUSTS Table"
    ''' <summary>
    ''' The getter creates an empty table on first access, so callers never get Nothing even before
    ''' any load.
    ''' </summary>
    Property DtCusts As DataTable
        Get
            If mdtCusts Is Nothing Then mdtCusts = New DataTable
            Return mdtCusts
        End Get
        Set(value As DataTable)
            mdtCusts = value
        End Set
    End Property
    ''' <summary>
    ''' Counts the rows of the cached customer table and returns 0 before anything is loaded.
    ''' </summary>
    ReadOnly Property IntCustCount As Integer
        Get
            Try
                Return DtCusts.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Runs the caller's complete SQL text as given and replaces the cached customer table with the
    ''' result. The query text comes entirely from the caller.
    ''' </summary>
    Public Function LoadCustomersFromDB(ByVal pstrSQL As String) As Boolean
        Try
            If mdtCusts IsNot Nothing Then mdtCusts = Nothing
            mdtCusts = New DataTable
            Dim intCustData As Integer = 0
            ' Adds eight columns named by strCDTSQLColumn(0) to strCDTSQLColumn(7). DataTable.Load
            ' fills them by matching names and adds any other columns the query returns.
            Do
                mdtCusts.Columns.Add(strCDTSQLColumn(intCustData))
                intCustData += 1
            Loop Until intCustData > 7
            Dim rdrSQL As SQLiteDataReader
            Using conSQL As New SQLiteConnection(StrConn)
                conSQL.Open()
                Dim cmdSQL = conSQL.CreateCommand
                cmdSQL.CommandText = pstrSQL
                rdrSQL = cmdSQL.ExecuteReader
                mdtCusts.Load(rdrSQL)
                AddToLog(" Customers Loaded: " & mdtCusts.Rows.Count)
                cmdSQL.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustomers " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like LoadCustomersFromDB and differs only in the count message it logs, so which rows
    ''' are loaded depends only on pstrSQL.
    ''' </summary>
    Public Function LoadCustomerFromDB(ByVal pstrSQL As String) As Boolean
        Try

            If mdtCusts IsNot Nothing Then mdtCusts = Nothing
            mdtCusts = New DataTable
            Dim intCustData As Integer = 0
            Do
                mdtCusts.Columns.Add(strCDTSQLColumn(intCustData))
                intCustData += 1
            Loop Until intCustData > 7
            Dim rdrSQL As SQLiteDataReader
            Using conSQL As New SQLiteConnection(StrConn)
                conSQL.Open()
                Dim cmdSQL = conSQL.CreateCommand
                cmdSQL.CommandText = pstrSQL
                rdrSQL = cmdSQL.ExecuteReader
                mdtCusts.Load(rdrSQL)
                AddToLog(" Customer Loaded: " & mdtCusts.Rows.Count)
                cmdSQL.Dispose()
            End Using
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadCustomers " & mstrError)
            Return False
        End Try
    End Function


#End Region

End Class
