Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports System.Data.SQLite
Imports System.Linq
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json


Partial Public Class ClsSQLDatabase

	''' <summary>
	''' Loads IC records from a fixed-width text file into CLASSES. Each line is read first and
	''' turned into one batch of INSERT statements, and then the batch runs as a single command
	''' inside one transaction. It returns True once that is done, even if the batch itself threw,
	''' because that failure goes into the problem counters instead. It returns False only when
	''' reading the file or opening the database throws.
	''' </summary>
	Private Function InternalLoadCatsFromFile(ByVal pstrPathFile As String) As Boolean
		Try
			Dim strInsert, strInsertTemplate As String
			Dim intNumRows As Integer = 0

			Dim strLine As String = ""
			Dim strType As String = ""
			Dim strClassNumber As String = ""
			Dim strClassName As String = ""

			Dim objStreamReader As StreamReader

			strInsertTemplate = "INSERT INTO CLASSES (ClassType, ClsNum, ClsName) VALUES (':T',':CN',':CM'); "
			strInsert = strInsertTemplate

			' Only the category counters start again at zero here; mintClassLines and
			' mintProblemClassLines keep adding up across every loader called on this instance.
			mintCatLines = 0
			mintProbCatLines = 0

			'' Load text file into streamreader then text file into stringbuilder
			objStreamReader = File.OpenText(pstrPathFile)
			Dim builder As New StringBuilder

			' Peek returns -1 at end of file, so the loop ends after the last line, including a
			' last line with no line break.
			Do While objStreamReader.Peek <> -1
				strInsert = strInsertTemplate

				strLine = objStreamReader.ReadLine
				Try
					' The record type is two characters at zero-based offset 48. A line shorter
					' than 50 characters throws here and gets type "", so blank and short lines
					' are skipped instead of stopping the load.
					strType = strLine.Substring(48, 2)
				Catch ex As Exception
					strType = ""
				End Try

				If strType = "IC" Then
					' The number is two characters from offset 68 and the name 35 from offset 70,
					' so an IC line needs at least 105 characters. A shorter one throws outside
					' the inner Try and ends the whole load through the outer Catch.
					strClassNumber = strLine.Substring(68, 2)
					strClassName = strLine.Substring(70, 35)
					' Commas and apostrophes in the name become periods, so the name can sit
					' inside the quoted SQL literal without escaping; only the number has its
					' apostrophes doubled.
					strClassName = strClassName.Replace(",", ".")
					strClassName = strClassName.Replace("'", ".")
					strInsert = strInsert.Replace(":T", strType)
					strInsert = strInsert.Replace(":CN", strClassNumber.Replace("'", "''"))
					strInsert = strInsert.Replace(":CM", strClassName.Trim)
					' Example: type "IC", number "07" and name "FROZEN FOODS" padded to 35 give
					' VALUES ('IC','07','FROZEN FOODS'); followed by CR LF.
					builder.Append(strInsert & vbCrLf)
				End If
			Loop

			'close object
			Try
				objStreamReader.Close()
				objStreamReader.Dispose()
				objStreamReader = Nothing
			Catch ex As Exception
				mstrError = ex.Message
			End Try

			'Now process slurped up data
			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				Using trans As SQLiteTransaction = conn.BeginTransaction
					Using cmd As SQLiteCommand = conn.CreateCommand
						Try
							' All the INSERTs go in as one command text, and the count
							' ExecuteNonQuery reports is added to both the overall and the
							' category counters. If the batch throws, it counts as one problem
							' line, recorded with the type of the last line read and the number of
							' the last IC line.
							cmd.CommandText = builder.ToString
							intNumRows = cmd.ExecuteNonQuery()
							mintClassLines += intNumRows
							mintCatLines += intNumRows
						Catch ex As Exception
							mstrError = ex.Message
							mintProblemClassLines += 1
							mintProbCatLines += 1
							mstrProblemClassLines += "*** " & strType & "-" & strClassNumber & " " & vbCrLf
						End Try
					End Using
					' Commit runs after the inner Try whether or not the batch threw.
					trans.Commit()
				End Using
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadCatsFromFile = False
			AddToLog("*** " & mstrError)
		End Try
	End Function

	''' <summary>
	''' Hands the file to PopulateClassesDataTable with a new empty DataTable and returns its
	''' result. That function catches its own errors and returns False, so failure comes back as a
	''' value.
	''' </summary>
	Private Function InternalLoadClassesFromJsonFile(ByVal pstrPathFile As String) As Boolean
		Try
			Dim dataTbl As New DataTable
			Return Me.PopulateClassesDataTable(pstrPathFile, dataTbl)

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadClassesFromJsonFile = False
			AddToLog("*** " & mstrError)
		End Try
	End Function

	''' <summary>
	''' Loads classes from a JSON file whose top-level "classes" property holds one entry per class.
	''' Each entry becomes one INSERT into CLASSES, run and committed on its own connection, so a
	''' bad entry is rolled back and counted without stopping the rest. At the end the running
	''' mintClassLines total is written to the CLASSES.JS row of Files.
	''' </summary>
	Function PopulateClassesDataTable(ByVal pstrPathFile As String, ByVal target As DataTable, Optional ByVal settings As JsonSerializerSettings = Nothing) As Boolean
		Try

			Dim strInsert, strInsertTemplate As String
			Dim intNumRows As Integer = 0

			Dim strValue As String
			Dim strType As String = ""
			Dim strClassNumber As String = ""

			' The whole file is read into memory before parsing, and DeserializeObject then needs
			' a JSON object at the top level.
			Dim objStreamReader As New StreamReader(pstrPathFile)
			Dim strContent As String = objStreamReader.ReadToEnd
			objStreamReader.Close()

			strInsertTemplate = "INSERT INTO CLASSES (ClassType, ClsNum, ClsName) VALUES (':T',':CN',':CM'); "
			strInsert = strInsertTemplate

			mintCatLines = 0
			mintProbCatLines = 0

			Dim json_parent As Newtonsoft.Json.Linq.JObject
			json_parent = JsonConvert.DeserializeObject(Of JObject)(strContent)

			' If there is no "classes" property the indexer gives Nothing and Children throws,
			' which the outer Catch turns into False.
			For Each json_element_parent In json_parent("classes").Children

				Dim strProp As String = ""
				Dim strValue2 As String = ""
				strInsert = strInsertTemplate

				' Each entry is tokenised again from its own JSON text, so the loop sees a flat
				' run of property names and values. strProp keeps the last property name, so the
				' next value token knows which placeholder it fills.
				Using reader As JsonTextReader = New JsonTextReader(New StringReader(json_element_parent.ToString))

					Do
						Try
							' On the first pass nothing has been read yet and Value is Nothing, as
							' it also is for start and end tokens. ToString then throws and the
							' empty Catch skips that token, so only property names and scalar
							' values get past this line.
							strValue2 = reader.Value.ToString

							If reader.TokenType = JsonToken.PropertyName Then
								strProp = reader.Value.ToString
								strValue2 = ""

							Else
								strValue2 = strValue2.Replace("'", "''")
								' cat maps to IC, sc to SC, pc to PC, ph to IH and brand to BR,
								' and each also gives the number; desc gives the name. Replace
								' only finds a placeholder while it is still there, so if an entry
								' has two of these keys, the first one read sets the type and
								' number.
								Select Case strProp
									Case "cat" ' add cat
										strInsert = strInsert.Replace(":T", "IC")
										strInsert = strInsert.Replace(":CN", strValue2)
									Case "sc" ' sc
										strInsert = strInsert.Replace(":T", "SC")
										strInsert = strInsert.Replace(":CN", strValue2)
									Case "pc" ' pc
										strInsert = strInsert.Replace(":T", "PC")
										strInsert = strInsert.Replace(":CN", strValue2)
									Case "ph" ' ph
										strInsert = strInsert.Replace(":T", "IH")
										strInsert = strInsert.Replace(":CN", strValue2)
									Case "brand" ' brand
										strInsert = strInsert.Replace(":T", "BR")
										strInsert = strInsert.Replace(":CN", strValue2)
									Case "desc" ' desc
										strInsert = strInsert.Replace(":CM", strValue2)
								End Select
							End If

						Catch ex As Exception
						End Try

					Loop While reader.Read

				End Using

				'Clean SQL statement
				strInsert = Me.CleanUpClassesSQL(strInsert)

				Using conn As New SQLiteConnection(StrConn)
					'Actually update the db
					conn.Open()
					Dim cmd As SQLiteCommand = conn.CreateCommand
					Using trans As SQLiteTransaction = conn.BeginTransaction
						Try
							cmd.CommandText = strInsert
							cmd.ExecuteNonQuery()
							trans.Commit()
							mintClassLines += 1
						Catch ex As Exception
							mstrError = ex.Message
							' Only the message "Database is not open" stops the whole load, by
							' rethrowing to the outer Catch and giving False. Any other insert
							' error rolls back that entry, counts it in mintProblemClassLines and
							' goes on to the next entry.
							If mstrError = "Database is not open" Then
								PopulateClassesDataTable = False
								Throw New Exception(mstrError)
							Else
								trans.Rollback()
								mintProblemClassLines += 1
							End If
						End Try
					End Using
				End Using

			Next

			Using conn As New SQLiteConnection(StrConn)
				' write class count to files table for init of system info
				conn.Open()
				Dim cmd As SQLiteCommand = conn.CreateCommand
				' This stores the running mintClassLines total, which also holds lines added by
				' earlier loaders on this instance, since nothing in this function resets it.
				cmd.CommandText = "Update Files Set Lines = " + mintClassLines.ToString + " where Filename = 'CLASSES.JS'"
				cmd.ExecuteNonQuery()
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : PopulateClassesDataTable " & mstrError)
			Return False
		End Try
	End Function

	''' <summary>
	''' Loads SC records like the IC loader, with the number 5 characters from offset 68 and the
	''' name 35 from offset 73. Here, though, each INSERT runs as its own command on one connection
	''' with no transaction, so a failing statement is counted and recorded with its full SQL text
	''' while the others still go in.
	''' </summary>
	Private Function InternalLoadSCsFromFile(ByVal pstrPathFile As String) As Boolean
		Try
			Dim strInsert, strInsertTemplate As String
			Dim intNumRows As Integer = 0

			Dim strLine As String = ""
			Dim strType As String = ""
			Dim strClassNumber As String = ""
			Dim strClassName As String = ""

			Dim objStreamReader As StreamReader

			strInsertTemplate = "INSERT INTO CLASSES (ClassType, ClsNum, ClsName) VALUES (':T',':CN',':CM'); "
			strInsert = strInsertTemplate

			mintSCLines = 0
			mintProbSCLines = 0

			'' Load text file into streamreader then text file into stringbuilder
			objStreamReader = File.OpenText(pstrPathFile)
			Dim builder As New StringBuilder

			Do While objStreamReader.Peek <> -1
				strInsert = strInsertTemplate

				strLine = objStreamReader.ReadLine
				Try
					strType = strLine.Substring(48, 2)
				Catch ex As Exception
					strType = ""
				End Try

				If strType = "SC" Then
					strClassNumber = strLine.Substring(68, 5)
					strClassName = strLine.Substring(73, 35)
					strClassName = strClassName.Replace(",", ".")
					strClassName = strClassName.Replace("'", ".")
					strInsert = strInsert.Replace(":T", strType)
					strInsert = strInsert.Replace(":CN", strClassNumber.Replace("'", "''"))
					' The name is stored untrimmed here, keeping its fixed-width padding, unlike
					' in the other file loaders.
					strInsert = strInsert.Replace(":CM", strClassName)
					builder.Append(strInsert & vbCrLf)
				End If
			Loop

			'close object
			Try
				objStreamReader.Close()
				objStreamReader.Dispose()
				objStreamReader = Nothing
			Catch ex As Exception
				mstrError = ex.Message
			End Try

			'Now process slurped up data
			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				' Splitting on CR leaves each statement after the first starting with the LF of
				' the CR LF before it, and the last piece holds only that LF.
				Dim lstrInsertStatements() As String = builder.ToString.Split(vbCr)

				For Each statement In lstrInsertStatements
					Using cmd As SQLiteCommand = conn.CreateCommand
						cmd.CommandText = statement
						Try
							cmd.ExecuteNonQuery()
							' The counters go up by one for each statement that ran without
							' throwing, not by rows affected.
							mintClassLines += 1
							mintSCLines += 1
						Catch ex As Exception
							mstrError = ex.Message
							mintProblemClassLines += 1
							mintProbSCLines += 1
							mstrProblemClassLines += "*** " & statement & " " & vbCrLf
						End Try
					End Using
				Next
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadSCsFromFile = False
			AddToLog("*** " & mstrError)
		End Try
	End Function

	''' <summary>
	''' Loads PC records the same way as the IC loader, as one batch in one transaction, with the
	''' number 5 characters from offset 68 and the name 35 from offset 73, so a PC line needs at
	''' least 108 characters.
	''' </summary>
	Private Function InternalLoadPCsFromFile(ByVal pstrPathFile As String) As Boolean
		Try
			Dim strInsert, strInsertTemplate As String
			Dim intNumRows As Integer = 0

			Dim strLine As String = ""
			Dim strType As String = ""
			Dim strClassNumber As String = ""
			Dim strClassName As String = ""

			Dim objStreamReader As StreamReader

			strInsertTemplate = "INSERT INTO CLASSES (ClassType, ClsNum, ClsName) VALUES (':T',':CN',':CM'); "
			strInsert = strInsertTemplate

			mintPCLines = 0
			mintProbPCLines = 0

			'' Load text file into streamreader then text file into stringbuilder
			objStreamReader = File.OpenText(pstrPathFile)
			Dim builder As New StringBuilder

			Do While objStreamReader.Peek <> -1
				strInsert = strInsertTemplate

				strLine = objStreamReader.ReadLine
				Try
					strType = strLine.Substring(48, 2)
				Catch ex As Exception
					strType = ""
				End Try

				If strType = "PC" Then
					strClassNumber = strLine.Substring(68, 5)
					strClassName = strLine.Substring(73, 35)
					strClassName = strClassName.Replace(",", ".")
					strClassName = strClassName.Replace("'", ".")
					strInsert = strInsert.Replace(":T", strType)
					strInsert = strInsert.Replace(":CN", strClassNumber.Replace("'", "''"))
					strInsert = strInsert.Replace(":CM", strClassName.Trim)
					builder.Append(strInsert & vbCrLf)
				End If
			Loop

			'close object
			Try
				objStreamReader.Close()
				objStreamReader.Dispose()
				objStreamReader = Nothing
			Catch ex As Exception
				mstrError = ex.Message
			End Try

			'Now process slurped up data
			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				Using trans As SQLiteTransaction = conn.BeginTransaction
					Using cmd As SQLiteCommand = conn.CreateCommand
						Try
							cmd.CommandText = builder.ToString
							intNumRows = cmd.ExecuteNonQuery()
							mintClassLines += intNumRows
							mintPCLines += intNumRows
						Catch ex As Exception
							mstrError = ex.Message
							mintProblemClassLines += 1
							mintProbPCLines += 1
							mstrProblemClassLines += "*** " & strType & "-" & strClassNumber & " " & vbCrLf
						End Try
					End Using
					trans.Commit()
				End Using
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadPCsFromFile = False
			AddToLog("*** " & mstrError)
		End Try
	End Function

	Private Function InternalLoadBRsFromFile(ByVal pstrPathFile As String) As Boolean
		Try
			Dim strInsert, strInsertTemplate As String
			Dim intNumRows As Integer = 0

			Dim strLine As String = ""
			Dim strType As String = ""
			Dim strClassNumber As String = ""
			Dim strClassName As String = ""

			Dim objStreamReader As StreamReader

			strInsertTemplate = "INSERT INTO CLASSES (ClassType, ClsNum, ClsName) VALUES (':T',':CN',':CM'); "
			strInsert = strInsertTemplate

			mintBRLines = 0
			mintProbBRLines = 0

			'' Load text file into streamreader then text file into stringbuilder
			objStreamReader = File.OpenText(pstrPathFile)
			Dim builder As New StringBuilder

			Do While objStreamReader.Peek <> -1
				strInsert = strInsertTemplate

				strLine = objStreamReader.ReadLine
				Try
					strType = strLine.Substring(48, 2)
				Catch ex As Exception
					strType = ""
				End Try

				If strType = "BR" Then
					' BR numbers are 10 characters from offset 68 and are trimmed before use, and
					' names are 26 characters from offset 78, so a BR line needs at least 104
					' characters.
					strClassNumber = strLine.Substring(68, 10)
					strClassName = strLine.Substring(78, 26)
					strClassName = strClassName.Replace(",", ".")
					strClassName = strClassName.Replace("'", ".")
					strInsert = strInsert.Replace(":T", strType)
					strInsert = strInsert.Replace(":CN", strClassNumber.Trim.Replace("'", "''"))
					strInsert = strInsert.Replace(":CM", strClassName.Trim)
					builder.Append(strInsert & vbCrLf)
				End If
			Loop

			'close object
			Try
				objStreamReader.Close()
				objStreamReader.Dispose()
				objStreamReader = Nothing
			Catch ex As Exception
				mstrError = ex.Message
			End Try

			'Now process slurped up data
			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				Using trans As SQLiteTransaction = conn.BeginTransaction
					Using cmd As SQLiteCommand = conn.CreateCommand
						Try
							cmd.CommandText = builder.ToString
							intNumRows = cmd.ExecuteNonQuery()
							mintClassLines += intNumRows
							mintBRLines += intNumRows
						Catch ex As Exception
							mstrError = ex.Message
							mintProblemClassLines += 1
							mintProbBRLines += 1
							mstrProblemClassLines += "*** " & strType & "-" & strClassNumber & " " & vbCrLf
						End Try
					End Using
					trans.Commit()
				End Using
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadBRsFromFile = False
			AddToLog("*** " & mstrError)
		End Try
	End Function

	''' <summary>
	''' Loads IH records, the type the JSON loader gives the ph key, as one batch in one
	''' transaction, with the number 4 characters from offset 68 and the name 35 from offset 72.
	''' </summary>
	Private Function InternalLoadPHsFromFile(ByVal pstrPathFile As String) As Boolean
		Try
			Dim strInsert, strInsertTemplate As String
			Dim intNumRows As Integer = 0

			Dim strLine As String = ""
			Dim strType As String = ""
			Dim strClassNumber As String = ""
			Dim strClassName As String = ""

			Dim objStreamReader As StreamReader

			strInsertTemplate = "INSERT INTO CLASSES (ClassType, ClsNum, ClsName) VALUES (':T',':CN',':CM'); "
			strInsert = strInsertTemplate

			mintPHLines = 0
			mintProbPHLines = 0

			'' Load text file into streamreader then text file into stringbuilder
			objStreamReader = File.OpenText(pstrPathFile)
			Dim builder As New StringBuilder

			Do While objStreamReader.Peek <> -1
				strInsert = strInsertTemplate

				strLine = objStreamReader.ReadLine
				Try
					strType = strLine.Substring(48, 2)
				Catch ex As Exception
					strType = ""
				End Try

				If strType = "IH" Then
					strClassNumber = strLine.Substring(68, 4)
					strClassName = strLine.Substring(72, 35)
					strClassName = strClassName.Replace(",", ".")
					strClassName = strClassName.Replace("'", ".")
					strInsert = strInsert.Replace(":T", strType)
					strInsert = strInsert.Replace(":CN", strClassNumber.Replace("'", "''"))
					strInsert = strInsert.Replace(":CM", strClassName.Trim)
					builder.Append(strInsert & vbCrLf)
				End If
			Loop

			'close object
			Try
				objStreamReader.Close()
				objStreamReader.Dispose()
				objStreamReader = Nothing
			Catch ex As Exception
				mstrError = ex.Message
			End Try

			'Now process slurped up data
			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				Using trans As SQLiteTransaction = conn.BeginTransaction
					Using cmd As SQLiteCommand = conn.CreateCommand
						Try
							cmd.CommandText = builder.ToString
							intNumRows = cmd.ExecuteNonQuery()
							mintClassLines += intNumRows
							mintPHLines += intNumRows
						Catch ex As Exception
							mstrError = ex.Message
							mintProblemClassLines += 1
							mintProbPHLines += 1
							mstrProblemClassLines += "*** " & strType & "-" & strClassNumber & " " & vbCrLf
						End Try
					End Using
					trans.Commit()
				End Using
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadPHsFromFile = False
			AddToLog("*** " & mstrError)
		End Try
	End Function

	''' <summary>
	''' Blanks any placeholder an entry left unfilled, so the statement inserts an empty string
	''' instead of the literal ':T', ':CN' or ':CM'. For example, VALUES (':T','05','Dairy') becomes
	''' VALUES ('','05','Dairy'). On error it logs and returns the input as it came.
	''' </summary>
	Private Function CleanUpClassesSQL(ByVal pstrSQL As String) As String

		Dim strSQL As String = pstrSQL

		Try
			' The template's first colon is well past index 0, so any statement still holding a
			' placeholder passes this test.
			If pstrSQL.IndexOf(":") > 0 Then
				strSQL = strSQL.Replace(":T", "")
				strSQL = strSQL.Replace(":CN", "")
				strSQL = strSQL.Replace(":CM", "")
			Else
				strSQL = pstrSQL
			End If

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(mstrError)
		End Try

		CleanUpClassesSQL = strSQL
	End Function

	''' <summary>
	''' Adds a composite index on ClassType and then ClsNum, the pair the class loaders fill. The
	''' statement has no IF NOT EXISTS, so a call after the index exists throws, which is logged and
	''' gives False.
	''' </summary>
	Public Function CreateClassIndexes() As Boolean
		Try
			Dim cmd As SQLiteCommand
			Dim sql As String

			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				cmd = conn.CreateCommand

				sql = "CREATE INDEX [IDX_CLASSES_ClassType_ClsNum] ON [CLASSES] ( "
				sql &= " [ClassType]  ASC, "
				sql &= " [ClsNum]  ASC "
				sql &= " )"

				cmd.CommandText = sql
				cmd.ExecuteNonQuery()
				cmd.Dispose()
			End Using

			Return True
		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : Couldn't create classType, ClsNum idex :" & mstrError)
			Return False
		End Try
	End Function

	''' <summary>
	''' The table is created on first read, so the getter does not return Nothing; setting Nothing
	''' just makes the next read create a new empty table.
	''' </summary>
	Public Property DtItems() As DataTable
		Get
			If mdtItems Is Nothing Then
				mdtItems = New DataTable
			End If
			Return mdtItems
		End Get
		Set(ByVal Value As DataTable)
			mdtItems = Value
		End Set
	End Property

	''' <summary>
	''' Gives the row count of DtItems, or 0 if reading it throws.
	''' </summary>
	Public ReadOnly Property IntItemCount() As Integer
		Get
			Try
				IntItemCount = DtItems.Rows.Count
			Catch ex As Exception
				mstrError = ex.Message
				IntItemCount = 0
			End Try
		End Get
	End Property

	''' <summary>
	''' Resets items in three steps: a fresh in-memory table, dropping the Items table, and creating
	''' it again empty. A failed drop, for example when the table does not exist yet, is only
	''' logged, so a first run still works. A failed create is rethrown to the outer Catch and gives
	''' False.
	''' </summary>
	Public Function ClearItems() As Boolean
		Try
			Dim cmd As SQLiteCommand
			Dim sql As String

			Try
				If mdtItems IsNot Nothing Then
					mdtItems = Nothing
				End If
				mdtItems = New DataTable
			Catch ex As Exception
				mstrError = ex.Message
				AddToLog(" *** : Couldn't clear local data table :" & mstrError)
			End Try

			Try
				Using conn As New SQLiteConnection(StrConn)
					conn.Open()
					cmd = conn.CreateCommand

					sql = "DROP Table Items "

					cmd.CommandText = sql
					cmd.ExecuteNonQuery()
					cmd.Dispose()
				End Using
			Catch ex As Exception
				mstrError = ex.Message
				AddToLog(" *** : Couldn't clear data table :" & mstrError)
			End Try

			Try
				Using conn As New SQLiteConnection(StrConn)
					conn.Open()
					cmd = conn.CreateCommand

					' SQLite table names ignore case, so ITEMS here is the same table as the Items
					' dropped above and read by LoadItemsFromDB. CatNum (2), SCNum (5), PCNum (5),
					' Brand (10) and PHNum (4) have the widths of the class numbers the file
					' loaders take. SQLite does not enforce varchar lengths, so these do not cut
					' or reject longer values.
					sql = "CREATE TABLE ITEMS (Whse varchar(6) NOT NULL , ItemNum varchar(6) NOT NULL , Item varchar(35) NOT NULL , UM1 varchar(3), UM2 varchar(3), UM3 varchar(3), UM4 varchar(3), U1SS varchar(1), U2SS varchar(1), U3SS varchar(1), U4SS varchar(1), QM1 varchar(5), QM2 varchar(5), QM3 varchar(5), QM4 varchar(5), UPC1 varchar(15), UPC2 varchar(15), UPC3 varchar(15), UPC4 varchar(15), RtlPak varchar(10), GuReturn varchar(1), SubItem varchar(6), QOH1 varchar(7), QOH2 varchar(7), QOH3 varchar(7), QOH4 varchar(7), Status varchar(1), StdSell varchar(1), SSUQOH varchar(9), CatNum varchar(2), SCNum varchar(5), PCNum varchar(5), Brand varchar(10), PHNum varchar(4)"
					sql += ", MnfrNum varchar(10), SubStatus varchar(1), MinQty1 varchar(5), MinQty2 varchar(5), MinQty3 varchar(5), MinQty4 varchar(5), MinMult1 varchar(1), MinMult2 varchar(1), MinMult3 varchar(1), MinMult4 varchar(1), MaxAllocQty varchar(5), MaxAllocUnit varchar(1), BkExclude varchar(1), AuthReq varchar(1), PreBkOnly varchar(1), RtlBkExclude varchar(1)); "

					cmd.CommandText = sql
					cmd.ExecuteNonQuery()
					cmd.Dispose()
				End Using
			Catch ex As Exception
				mstrError = ex.Message
				Throw New Exception(" *** : Couldn't create data table :" & mstrError)
			End Try


			Return True

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(mstrError)
			Return False
		End Try
	End Function

	''' <summary>
	''' Replaces the in-memory items with every Items row, ordered by Whse and then ItemNum, and
	''' logs how many were loaded.
	''' </summary>
	Public Function LoadItemsFromDB() As Boolean
		Try
			Dim cmd As SQLiteCommand
			Dim wriItem As SQLiteDataReader
			Dim sql As String

			If mdtItems IsNot Nothing Then
				mdtItems = Nothing
			End If
			mdtItems = New DataTable

			Dim intIndex As Integer = 0

			' Adds 35 columns, strIDTColumn(0) through strIDTColumn(34); the test runs after the
			' increment, so the loop stops once intIndex reaches 35.
			Do
				mdtItems.Columns.Add(strIDTColumn(intIndex))
				intIndex += 1
			Loop While intIndex <= 34

			Using conn As New SQLiteConnection(StrConn)
				conn.Open()
				cmd = conn.CreateCommand

				sql = "SELECT * FROM Items ORDER BY Whse, ItemNum "

				cmd.CommandText = sql
				wriItem = cmd.ExecuteReader()
				' Load fills the prepared table from the reader before the count is logged.
				mdtItems.Load(wriItem)
				AddToLog(" Items Loaded: " & mdtItems.Rows.Count)
				cmd.Dispose()
			End Using

			Return True
		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : LoadItems " & mstrError)
			Return False
		End Try

	End Function

End Class
