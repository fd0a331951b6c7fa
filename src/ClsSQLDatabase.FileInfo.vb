' Records the creation date, last-write date and line count of the program's data files in the
' SQLite FILES table, and keeps a copy of that table in mdtFiles for lookups by filename.
' LoadFileInfo rebuilds the rows for every configured file. UpdateFileInfo refreshes one named
' file's row and then removes the file from disk. Both insert through InternalLoadFileInfo, and
' LoadFilesFromDB reads the rows back into mdtFiles, which the default property ObjFile searches.
' Because ClearFile swaps mdtFiles for an empty table, LoadFilesFromDB must run again before
' ObjFile can find anything. Failures are kept in mstrError and logged rather than thrown.
Imports System.IO
Imports C1.C1Zip
Imports System.Data.SQLite

Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Rebuilds mdtFiles from every FILES row, sorted by Filename, so that ObjFile and
    ''' IsFileOutOfDate work from memory. It returns False on any exception, and mdtFiles may then
    ''' be left empty or partly filled.
    ''' </summary>
    Public Function LoadFilesFromDB() As Boolean
        Try

            If Not mdtFiles Is Nothing Then
                mdtFiles = Nothing
            End If

            ' Declaring the four columns first fixes the names that ObjFile reads, such as
            ' "Filename", before the reader's rows are loaded.
            mdtFiles = New DataTable
            mdtFiles.Columns.Add("Filename")
            mdtFiles.Columns.Add("Created")
            mdtFiles.Columns.Add("Modified")
            mdtFiles.Columns.Add("Lines")
            Dim strSQL As String

            Using conn As New SQLiteConnection(StrConn)
                conn.Open()

                Dim cmd As SQLiteCommand = conn.CreateCommand()
                strSQL = "SELECT * FROM FILES ORDER BY Filename "
                cmd.CommandText = strSQL
                Dim reader As SQLiteDataReader = cmd.ExecuteReader()
                cmd.Dispose()

                mdtFiles.Load(reader)

            End Using

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadFilesFromDB " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' A missing file is only logged and does not stop the remaining files, so this returns True
    ''' even when no file was found. It returns False only if an exception escapes, for example from
    ''' reading ObjSettings.
    ''' </summary>
    Public Function LoadFileInfo() As Boolean
        Try

            ' A failed clear is logged and loading carries on regardless.
            If ClearFiles() = False Then
                AddToLog("Could not clear files table")
            End If

            If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrItemPathFile, ModDEPGlobals.ObjSettings.StrItemFile) = False Then
                AddToLog("Item file needs to be downloaded")
            End If

            If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrClassPathFile, ModDEPGlobals.ObjSettings.StrClassFile) = False Then
                AddToLog("Class file needs to be downloaded")
            End If

            If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrScanPathFile, ModDEPGlobals.ObjSettings.StrScanFile) = False Then
                AddToLog("Scan file needs to be downloaded")
            End If

            If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrCustomerPathFile, ModDEPGlobals.ObjSettings.StrCustFile) = False Then
                AddToLog("Customer file needs to be downloaded")
            End If

            ' Price files are recorded only when pricing is shown. The alternate price file also
            ' needs a non-blank StrAltSRNos.
            If ModDEPGlobals.ObjSettings.BlnShowPricing = True Then
                If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrPricePathFile, ModDEPGlobals.ObjSettings.StrPriceFilename) = False Then
                    AddToLog("Price file needs to be downloaded")
                End If

                If ModDEPGlobals.ObjSettings.StrAltSRNos.Trim <> "" Then

                    If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrAltPricePathFile, ModDEPGlobals.ObjSettings.StrAltPriceFilename) = False Then
                        AddToLog("Alt Price file needs to be downloaded")
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : InternalLoadFileInfo " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' As the Default property it runs for instance(name) and reads only mdtFiles, never the
    ''' database. Rows inserted after the last LoadFilesFromDB are therefore invisible until that
    ''' method runs again.
    ''' </summary>
    Default Public ReadOnly Property ObjFile(ByVal pstrFilename As String) As ClsSELTAVOFile
        Get
            ' Each read replaces mobjFile. The first matching row whose Fill succeeds is returned.
            ' With no match, a failed Fill, a Nothing table or a DBNull name, an empty ClsSELTAVOFile
            ' comes back.
            If Not mobjFile Is Nothing Then
                mobjFile = Nothing
            End If

            mobjFile = New ClsSELTAVOFile

            Try

                Dim intRow As Int32
                For intRow = 0 To mdtFiles.Rows.Count - 1
                    If pstrFilename = mdtFiles.Rows(intRow)("Filename") Then
                        If mobjFile.Fill(mdtFiles.Rows(intRow)) = True Then
                            Return mobjFile
                        End If
                    End If
                Next
                Return mobjFile

            Catch ex As Exception
                mstrError = ex.Message
                ' A fresh object is returned here, so after an error the returned value and
                ' mobjFile are different instances.
                Return New ClsSELTAVOFile
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns the BlnIsCurrent value of the matching entry exactly as read. The starting value
    ''' True is kept only if that read throws.
    ''' </summary>
    Public Function IsFileOutOfDate(ByVal pstrFilename As String) As Boolean
        Dim blnCurrent As Boolean = True

        Try

            blnCurrent = ObjFile(pstrFilename).BlnIsCurrent

        Catch ex As Exception
            mstrError = ex.Message
        End Try

        Return blnCurrent
    End Function

    ''' <summary>
    ''' Deletes the FILES rows for one filename. It also discards mdtFiles and leaves an empty table
    ''' with no columns, so ObjFile finds no entries until LoadFilesFromDB reloads them.
    ''' </summary>
    Public Function ClearFile(ByVal pstrFilename As String) As Boolean
        Try

            If Not mdtFiles Is Nothing Then
                mdtFiles = Nothing
            End If

            mdtFiles = New DataTable

            Dim strSQL As String

            Using conn As New SQLiteConnection(StrConn)
                conn.Open()

                Dim cmd As SQLiteCommand = conn.CreateCommand()
                ' The filename is bound as a parameter. A name that matches no row still succeeds
                ' and returns True.
                strSQL = "DELETE FROM FILES Where Filename = @Filename "
                ' A failed DELETE is logged and the method returns False.
                Try
                    cmd.CommandText = strSQL
                    cmd.Parameters.AddWithValue("@Filename", pstrFilename)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog("*** " & mstrError)
                    cmd.Dispose()
                    Return False
                End Try
                cmd.Dispose()
            End Using
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : ClearFile " & pstrFilename & ":" & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when no marker file exists, the given file exists and File.Delete
    ''' succeeds. Every other outcome is logged here and returns False.
    ''' </summary>
    Public Function DeleteFile(ByVal pstrPathFile As String) As Boolean
        Try

            ' The marker file in the CALRODOR path blocks every delete. The caller gets False and logs
            ' "Could not delete file".
            If File.Exists(ModDEPGlobals.ObjSettings.StrCALRODORPath & gstrPathSep & "KeepFiles.txt") Then
                AddToLog("This file should not be deleted: " & pstrPathFile)
                Return False
            End If

            ' A file that is already gone counts as a failure too, so UpdateFileInfo also logs
            ' "Could not delete file" in that case.
            If File.Exists(pstrPathFile) = False Then
                AddToLog("File doesn't exist, can't delete: " & pstrPathFile)
                Return False
            End If

            Try
                File.Delete(pstrPathFile)
                Return True
            Catch ex As Exception
                mstrError = ex.Message
                AddToLog("Can't delete: " & pstrPathFile & ":" & mstrError)
                Return False
            End Try

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DeleteFile " & pstrPathFile & ":" & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refreshes one file's FILES row in three steps: ClearFile removes the old row,
    ''' InternalLoadFileInfo inserts a new one from disk, and only if that insert succeeded the file
    ''' on disk is deleted. For example, UpdateFileInfo(StrScanFile) deletes the scan row,
    ''' re-records StrScanPathFile, then removes StrScanPathFile unless the marker file blocks it.
    ''' The method returns True even for an unknown name or a failed insert.
    ''' </summary>
    Public Function UpdateFileInfo(ByVal pstrFilename As String) As Boolean
        Try

            If ClearFile(pstrFilename) = False Then
                AddToLog("Could not clear files table")
            End If

            ' The Case values are settings read at run time and are tested in order, so if two
            ' settings hold the same name, the earlier case wins.
            Select Case pstrFilename
                Case ModDEPGlobals.ObjSettings.StrItemFile
                    If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrItemPathFile, ModDEPGlobals.ObjSettings.StrItemFile) = False Then
                        AddToLog("Item file needs to be downloaded")
                    Else
                        If DeleteFile(ModDEPGlobals.ObjSettings.StrItemPathFile) = False Then
                            AddToLog("Could not delete file")
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrCustFile
                    If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrCustomerPathFile, ModDEPGlobals.ObjSettings.StrCustFile) = False Then
                        AddToLog("Customer file needs to be downloaded")
                    Else
                        If DeleteFile(ModDEPGlobals.ObjSettings.StrCustomerPathFile) = False Then
                            AddToLog("Could not delete file")
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrClassFile
                    If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrClassPathFile, ModDEPGlobals.ObjSettings.StrClassFile) = False Then
                        AddToLog("Class file needs to be downloaded")
                    Else
                        If DeleteFile(ModDEPGlobals.ObjSettings.StrClassPathFile) = False Then
                            AddToLog("Could not delete file")
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrScanFile
                    If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrScanPathFile, ModDEPGlobals.ObjSettings.StrScanFile) = False Then
                        AddToLog("Scan file needs to be downloaded")
                    Else
                        If DeleteFile(ModDEPGlobals.ObjSettings.StrScanPathFile) = False Then
                            AddToLog("Could not delete file")
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrPriceFilename
                    ' With pricing off, the name still matches this case but nothing is inserted,
                    ' so the row removed by ClearFile stays gone.
                    If ModDEPGlobals.ObjSettings.BlnShowPricing = True Then
                        If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrPricePathFile, ModDEPGlobals.ObjSettings.StrPriceFilename) = False Then
                            AddToLog("Price file needs to be downloaded")
                        Else
                            If DeleteFile(ModDEPGlobals.ObjSettings.StrPricePathFile) = False Then
                                AddToLog("Could not delete file")
                            End If
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrAltPriceFilename
                    If ModDEPGlobals.ObjSettings.BlnShowPricing = True AndAlso ModDEPGlobals.ObjSettings.StrAltSRNos.Trim <> "" Then

                        If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrAltPricePathFile, ModDEPGlobals.ObjSettings.StrAltPriceFilename) = False Then
                            AddToLog("Alt Price file needs to be downloaded")
                        Else
                            If DeleteFile(ModDEPGlobals.ObjSettings.StrAltPricePathFile) = False Then
                                AddToLog("Could not delete file")
                            End If
                        End If
                    End If
                ' This case re-records the file but never deletes it, unlike the other cases.
                Case ModDEPGlobals.ObjSettings.StrDOOGFilename
                    If ModDEPGlobals.ObjSettings.BlnCALRODOROffice = True Then
                        If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrDOOGPathFile, ModDEPGlobals.ObjSettings.StrDOOGFilename) = False Then
                            AddToLog("OG file needs to be downloaded")
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrDOHotListFilename
                    If ModDEPGlobals.ObjSettings.BlnCALRODOROffice = True Then
                        If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrDOHotListPathFile, ModDEPGlobals.ObjSettings.StrDOHotListFilename) = False Then
                            AddToLog("HotList file needs to be downloaded")
                        Else
                            If DeleteFile(ModDEPGlobals.ObjSettings.StrDOHotListPathFile) = False Then
                                AddToLog("Could not delete file")
                            End If
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrDOSRFilename
                    If ModDEPGlobals.ObjSettings.BlnCALRODOROffice = True Then
                        If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrDOSRPathFilename, ModDEPGlobals.ObjSettings.StrDOSRFilename) = False Then
                            AddToLog("CustHist file needs to be downloaded")
                        Else
                            If DeleteFile(ModDEPGlobals.ObjSettings.StrDOSRPathFilename) = False Then
                                AddToLog("Could not delete file")
                            End If
                        End If
                    End If
                Case ModDEPGlobals.ObjSettings.StrDOVoidsFilename
                    If ModDEPGlobals.ObjSettings.BlnCALRODOROffice = True Then
                        If InternalLoadFileInfo(ModDEPGlobals.ObjSettings.StrDOVoidsPathFile, ModDEPGlobals.ObjSettings.StrDOVoidsFilename) = False Then
                            AddToLog("Voids file needs to be downloaded")
                        Else
                            If DeleteFile(ModDEPGlobals.ObjSettings.StrDOVoidsPathFile) = False Then
                                AddToLog("Could not delete file")
                            End If
                        End If
                    End If
                ' An unrecognised name is logged only, and its rows have already been removed by
                ' ClearFile.
                Case Else
                    AddToLog(" *** : Not a valid filename " & pstrFilename)
            End Select

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : InternalLoadFileInfo " & mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Inserts one FILES row for the file at pstrPathFile under the key pstrFilename. It returns
    ''' False, logs the error and inserts nothing when the file is missing or the insert fails.
    ''' </summary>
    Private Function InternalLoadFileInfo(ByVal pstrPathFile As String, ByVal pstrFilename As String) As Boolean
        Try
            Dim strSQL As String
            Dim objFileInfo As New System.IO.FileInfo(pstrPathFile)

            ' Throwing here sends a missing file to the outer Catch, so a missing file and a
            ' database error reach the caller the same way.
            If objFileInfo.Exists = False Then
                Throw New Exception("File doesn't exist.")
            End If

            ' Only the local calendar date is kept, so the time of day never reaches the table.
            Dim strDateFileCreated = InternalFormatSQLiteDate(objFileInfo.CreationTime.Date)
            Dim strDateFileModified = InternalFormatSQLiteDate(objFileInfo.LastWriteTime.Date)
            objFileInfo = Nothing

            Dim LngFileLines As Integer = 0

            ' A counting failure leaves the line count at 0 instead of skipping the row.
            Try
                LngFileLines = InternalCountFileLines(pstrPathFile)
            Catch ex As Exception
                LngFileLines = 0
            End Try

            ' For these four exact names, the stored count comes from the class fields
            ' mintCustLines, mintScanLines, mintItemLines and mintClassLines rather than from
            ' counting lines on disk.
            Select Case pstrFilename
                Case "CUSTS.JS"
                    LngFileLines = mintCustLines
                Case "SCANS.JS"
                    LngFileLines = mintScanLines
                Case "ITEMS.JS"
                    LngFileLines = mintItemLines
                Case "CLASSES.JS"
                    LngFileLines = mintClassLines
            End Select


            ' Each call opens its own connection from StrConn, so every row is written on its own.
            Using conn As New SQLiteConnection(StrConn)
                conn.Open()

                Dim cmd As SQLiteCommand = conn.CreateCommand()
                strSQL = "INSERT INTO FILES (Filename, Created, Modified, Lines) VALUES (@Filename,@Created,@Modified,@Lines); "
                cmd.CommandText = strSQL
                cmd.Parameters.AddWithValue("@Filename", pstrFilename)
                cmd.Parameters.AddWithValue("@Created", strDateFileCreated)
                cmd.Parameters.AddWithValue("@Modified", strDateFileModified)
                cmd.Parameters.AddWithValue("@Lines", LngFileLines)
                cmd.ExecuteNonQuery()

                ' For this name, Lines is then overwritten with the row count of the CUSTS table.
                ' The @Filename parameter is still bound on the same command, so the UPDATE
                ' targets the row just inserted.
                If pstrFilename = "CUSTS.DAT" Then
                    strSQL = "UPDATE FILES Set Lines = (SELECT count(*) FROM CUSTS) Where Filename = @Filename"
                    cmd.CommandText = strSQL
                    cmd.ExecuteNonQuery()
                End If

                cmd.Dispose()
                cmd = Nothing
            End Using

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : InternalLoadFileInfo " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a year-month-day string. Month 3 and day 7 become "03" and "07", while the year is
    ''' not padded, so a year below 1000 gives fewer than four digits. Any exception returns a fixed
    ''' fallback string.
    ''' </summary>
    Private Function InternalFormatSQLiteDate(ByVal pdate As Date) As String
        Try

            ' The integer Year is converted to a String implicitly here.
            Dim strDate As String = pdate.Year

            strDate &= "-"
            strDate &= pdate.Month.ToString.PadLeft(2, "0")
            strDate &= "-"
            strDate &= pdate.Day.ToString.PadLeft(2, "0")

            Return strDate

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog("*** " & mstrError)
            Return "2000-01-01"
        End Try
    End Function

    ''' <summary>
    ''' Counts lines by reading the file one line at a time until Peek reports the end. Content "a",
    ''' newline, "b" gives 2 whether or not a final newline follows, and an empty file gives 0.
    ''' </summary>
    Private Function InternalCountFileLines(ByVal pstrPathFile As String) As Int32
        Dim intLines As Int32 = 0

        Try
            Dim reader As StreamReader = File.OpenText(pstrPathFile)
            Try
                ' Peek returns -1 only at the end of the stream, so the final line is counted even
                ' when it has no line ending.
                While reader.Peek <> -1
                    reader.ReadLine()
                    intLines += 1
                End While

            Catch ex As Exception
                mstrError = ex.Message
            Finally
                ' Closing in Finally releases the file handle whether or not the read failed.
                reader.Close()
                reader.Dispose()
                reader = Nothing
            End Try

        Catch ex As Exception
            mstrError = ex.Message
        End Try
        Return intLines
    End Function

End Class
