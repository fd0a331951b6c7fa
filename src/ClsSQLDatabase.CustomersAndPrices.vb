Imports System.Data.SQLite
Imports System.Globalization
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class ClsSQLDatabase



#Region "Customers"

	''' <summary>
	''' clear the table of customer information
	''' </summary>
	''' <returns></returns>
	Public Function ClearCustomers() As Boolean

		' Rebuilds the customer store from scratch: the in-memory table is replaced first, then
		' CUSTS is dropped and recreated on separate connections. Each stage has its own Try, so a
		' failed drop (for example when CUSTS does not exist yet) still lets the create run.
		' Failures are only logged, and the function returns True regardless.
		Dim strSQL As String

		Try
			If mdtCusts IsNot Nothing Then
				mdtCusts = Nothing
			End If
			' A fresh empty DataTable replaces mdtCusts, so cached rows are discarded along with
			' the database table.
			mdtCusts = New DataTable

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : Couldn't clear local data table :" & mstrError)
		End Try

		Try
			Using objConn As New SQLiteConnection(StrConn)

				objConn.Open()

				Dim objCmd As SQLiteCommand = objConn.CreateCommand

				strSQL = "DROP Table CUSTS "
				objCmd.CommandText = strSQL
				objCmd.ExecuteNonQuery()
				objCmd.Dispose()

			End Using

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : Couldn't clear data table :" & mstrError)
		End Try


		Try
			Using objConn As New SQLiteConnection(StrConn)

				objConn.Open()

				Dim objCmd As SQLiteCommand = objConn.CreateCommand

				' Num is the primary key, so a second row with the same customer number is
				' rejected; both loaders count such rejections as problem lines rather than
				' stopping. In SQLite, dropping the table also drops its indexes, which lets
				' CreateCustomerIndexes run again after a reload.
				strSQL = "CREATE TABLE CUSTS (Num VARCHAR(6) PRIMARY KEY  NOT NULL  UNIQUE , Customer VARCHAR(35) NOT NULL, Address Varchar(30), City Varchar(30), State Varchar(2), Branch Varchar(6), Slsrep Varchar(6), ARBalance Numeric, LastPayDate Varchar(8), LastPayAmt Numeric); "
				objCmd.CommandText = strSQL
				objCmd.ExecuteNonQuery()
				objCmd.Dispose()

			End Using

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : Couldn't create data table :" & mstrError)
		End Try

		Return True

	End Function

	Public Function LoadCustomersFromFile(pstrPathFile As String) As Boolean

		Try

			' The index is built only after a successful load. The result is False if either the
			' load or the index creation fails.
			LoadCustomersFromFile = InternalLoadCustsFromFile(pstrPathFile)

			If LoadCustomersFromFile Then
				LoadCustomersFromFile = CreateCustomerIndexes()
			End If

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : LoadCustomers " & mstrError)
			Return False
		End Try


	End Function
	''' <summary>
	''' Load the customers.dat into the database
	''' </summary>
	''' <returns></returns>
	Private Function InternalLoadCustsFromFile(pstrPathFile As String) As Boolean

		Dim objFile As System.IO.StreamReader = Nothing
		Dim strSQL As String
		Dim objCmd As SQLiteCommand
		Dim objTrans As SQLiteTransaction

		Dim strLine As String = ""	'current string
		Dim strTemp As String = ""
		Dim intBeg As Integer = 0	  'start position of token
		Dim strToken As String = ""	  'token to look at
		Dim intLenToken As Integer = 0	'how long is this token.
		Dim strCustNum As String = ""	'the current customer number
		Dim strCustName As String = ""	'the current customer name


		Try
			' Both counters restart at zero so they describe only this file.
			mintCustLines = 0
			mintProblemCustLines = 0
			' The extension check ignores case and matches ".JS" anywhere after the first
			' character, so ".JSON" also qualifies. If the JSON load returns False, the same path
			' with a .DAT extension is read instead; for example, CUSTS.JS becomes CUSTS.DAT.
			If pstrPathFile.ToUpper.IndexOf(".JS") > 0 Then
				Dim blnOK As Boolean = InternalLoadCustsFromJsonFile(pstrPathFile)
				If blnOK Then
					InternalLoadCustsFromFile = True
					Exit Function
				Else
					pstrPathFile = System.IO.Path.ChangeExtension(pstrPathFile, ".DAT")
				End If
			End If
			objFile = System.IO.File.OpenText(pstrPathFile)

			Using objConn As New SQLiteConnection(StrConn)
				objConn.Open()

				objCmd = objConn.CreateCommand
				' One transaction spans the whole file, so every insert and the final Files update
				' commit together. If an exception escapes, the Using block disposes the
				' transaction uncommitted and the inserts are rolled back.
				objTrans = objConn.BeginTransaction()

				With objCmd

					Using objTrans

						Try
							' Placeholders are filled by plain text substitution, and each line
							' starts from a fresh copy of this template kept in strTemp. The
							' fixed-width layout never supplies :ARB, :LPD or :LPA, so
							' CleanUpCustSQL later fills those with 0.
							strSQL = "INSERT INTO CUSTS (Num, Customer, Address, City, State, Branch, Slsrep, ARBalance, LastPayDate, LastPayAmt) VALUES (':CN',':CM',':CA',':CC',':CS',':CB',':SR',:ARB,':LPD',:LPA); "

							strTemp = strSQL

							Do While objFile.Peek <> -1
								intBeg = 0
								strLine = objFile.ReadLine
								strSQL = strTemp
								strCustNum = ""
								strCustName = ""

								' Each line is cut into fixed-width fields whose widths come from
								' strCDTColumnLength. intBeg advances by the previous field's
								' width: if field 0 were 2 wide and field 1 were 6 wide, field 1
								' would be read from characters 2 through 7.
								For intToken = 0 To 7	'how many sections we have to expect

									If intToken = 0 Then	'customer
										Try
											intLenToken = Val(strCDTColumnLength(intToken))
											strToken = strLine.Substring(intBeg, intLenToken)
											strToken = strToken.PadLeft(intLenToken)	' should result in a non error if too short
											' Field 0 is a record marker. A line whose marker is
											' not "CU", or that is too short to read it, jumps to
											' ProblemCustomer and is skipped without being
											' counted. A matching line jumps to ProblemProduct,
											' which moves straight to field 1 without running the
											' Select below.
											If Not strToken = "CU" Then GoTo ProblemCustomer
											GoTo ProblemProduct
										Catch ex As Exception
											GoTo ProblemCustomer
										End Try
									Else
										Try
											intBeg += intLenToken
											intLenToken = Val(strCDTColumnLength(intToken))
											' Substring throws when the line ends before this
											' field. The Catch then substitutes "?" padded to the
											' field width, so the remaining fields are still
											' processed.
											strToken = strLine.Substring(intBeg, intLenToken)
											strToken = strToken.PadLeft(intLenToken)	' should result in a non error if too short
										Catch ex As Exception
											strToken = "?"
											strToken = strToken.PadLeft(intLenToken)	' should result in a non error if too short
										End Try
									End If

									' The value is placed inside single quotes, so apostrophes and
									' commas are turned into periods rather than escaped.
									strToken = strToken.Replace(",", ".")	'get rid of anycommas
									strToken = strToken.Replace("'", ".")	'get rid of any apostrophes

									Select Case intToken
										Case 1	'CUSTOMER NUMBER
											' Unlike the other fields, the customer number keeps
											' its padding, so the mode filters below compare
											' against the untrimmed value.
											strCustNum = strToken
											strSQL = strSQL.Replace(":CN", strToken)
										Case 2	'CUSTOMER NAME
											strCustName = strToken.Trim
											strSQL = strSQL.Replace(":CM", strToken.Trim)
										Case 3
											strSQL = strSQL.Replace(":CA", strToken.Trim)
										Case 4
											strSQL = strSQL.Replace(":CC", strToken.Trim)
										Case 5
											strSQL = strSQL.Replace(":CS", strToken.Trim)
										Case 6
											strSQL = strSQL.Replace(":CB", strToken.Trim)
										Case 7
											strSQL = strSQL.Replace(":SR", strToken.Trim)
									End Select
ProblemProduct:
								Next

								' Filtering happens after parsing and before the insert. Continue
								' Do skips the row silently, so filtered customers are not counted
								' as problems. Mode 2 is a substring search, so a number contained
								' anywhere in StrCorpCustNos passes.
								Select Case ObjSettings.IntModeIndex
									Case 1	'only those for this specific sales rep
										If Not strCustNum = ObjSettings.StrCustNo Then Continue Do
									Case 2	'only those in the corp customer name list
										If Not ObjSettings.StrCorpCustNos.IndexOf(strCustNum) >= 0 Then Continue Do
									Case Else
								End Select

								Try
									strSQL = CleanUpCustSQL(strSQL)

									objCmd.CommandText = strSQL
									objCmd.ExecuteNonQuery()
									mintCustLines += 1
									' In customer mode the loop stops after the first successful
									' insert and the Files row is set to 1. The count update after
									' the loop then writes mintCustLines, which is also 1 at that
									' point.
									If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteCustomer Then	'update the lines count to show the number of customers (not for I1/corporate
										objCmd.CommandText = "Update Files Set Lines = 1 where Filename = 'CUSTS.DAT'"
										objCmd.ExecuteNonQuery()
										Exit Do
									End If

								Catch ex As Exception
									' Recording the failed customer lets the load continue; rows
									' that did insert stay in the transaction.
									mstrError = ex.Message
									'should only get here if the unique ID is duplicated - or other database problem

									mintProblemCustLines += 1
									mstrProblemCustLines += "*** " & strCustNum & "-" & strCustName & " " & vbNewLine

								End Try

ProblemCustomer:
							Loop


							'update the lines count with the actual count (get rid of duplicates)
							objCmd.CommandText = "Update Files Set Lines = " & mintCustLines.ToString & " where Filename = 'CUSTS.DAT'"
							' Lines in the Files table gets the number of rows actually inserted,
							' so duplicates and other failed rows are excluded. It is committed
							' together with those rows.
							objCmd.ExecuteNonQuery()

							objTrans.Commit()

						Catch ex As Exception
							mstrError = ex.Message
							' Rethrowing leaves the Using block without a commit and reaches the
							' outer Catch, which logs the message and returns False.
							Throw
						End Try
					End Using

					objTrans.Dispose()
					objCmd.Dispose()
					objCmd = Nothing

				End With
			End Using

			Try
				' Closing the file has its own guard, so a failure here cannot turn an already
				' committed load into a False result.
				objFile.Close()
				objFile.Dispose()
				objFile = Nothing
			Catch ex As Exception
				mstrError = ex.Message
			End Try


			InternalLoadCustsFromFile = True
		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadCustsFromFile = False
			If objFile IsNot Nothing Then objFile.Dispose()
			AddToLog("*** " & mstrError)
		End Try

	End Function


	Private Function InternalLoadCustsFromJsonFile(pstrPathFile As String) As Boolean

		Try
			Dim targetTable As New DataTable

			' This result decides whether InternalLoadCustsFromFile falls back to the fixed-width
			' file. Any exception here is reported as False, which also triggers that fallback.
			InternalLoadCustsFromJsonFile = PopulateCustDataTable(pstrPathFile, targetTable)

		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadCustsFromJsonFile = False
			AddToLog("*** " & mstrError)
		End Try

	End Function


	''' <summary>
	''' Reads a JSON document whose root object holds an "items" array and builds one INSERT per
	''' item from its properties. Each item is inserted on its own connection and transaction, so a
	''' failing item is rolled back and recorded while the rest continue. Only a "Database is not
	''' open" error aborts the whole load. The Files row for CUSTS.JS then receives the count of
	''' inserted items.
	''' </summary>
	Public Function PopulateCustDataTable(pstrPathFile As String, target As DataTable, Optional settings As JsonSerializerSettings = Nothing) As Boolean

		Dim strSQL As String
		Dim strCustName As String = ""
		Dim strCustNum As String = ""

		Try

			Dim objReader As New System.IO.StreamReader(pstrPathFile)
			Dim jsonFile As String = objReader.ReadToEnd()
			objReader.Close()

			strSQL = "INSERT INTO CUSTS (Num, Customer, Address, City, State, Branch, Slsrep, ARBalance, LastPayDate, LastPayAmt) VALUES (':CN',':CM',':CA',':CC',':CS',':CB',':SR',:ARB,':LPD',:LPA); "

			Dim strTemp As String = strSQL

			mintCustLines = 0
			mintProblemCustLines = 0
			' Unlike the fixed-width loader, this path also clears the list of problem customers
			' before starting.
			mstrProblemCustLines = ""

			Dim objJson As JObject = JsonConvert.DeserializeObject(Of JObject)(jsonFile)

			' If the root object has no "items" property, the indexer returns Nothing and calling
			' Children throws. The outer Catch then returns False.
			For Each result As JToken In objJson("items").Children
				Dim strItemName As String = ""
				Dim strItemValue As String = ""

				strSQL = strTemp

				' Each item is re-serialized and walked token by token. A property-name token sets
				' strItemName, and the following value token is written into that property's
				' placeholder.
				Using reader As JsonTextReader = New JsonTextReader(New System.IO.StringReader(result.ToString))
					Do
						Try
							' Doubles use the invariant culture, so the decimal separator is
							' always a period: 1234.5 stays "1234.5" rather than "1234,5" under a
							' comma culture. Tokens without a value, such as the object's start
							' and end, make reader.Value.ToString throw, and the empty Catch below
							' ignores them. This includes the first pass, which runs before any
							' Read.
							strItemValue = If(TypeOf reader.Value Is Double, CDbl(reader.Value).ToString(CultureInfo.InvariantCulture), reader.Value.ToString)

							If reader.TokenType = JsonToken.PropertyName Then
								strItemName = reader.Value.ToString
								strItemValue = ""
							Else
								Select Case strItemName
									Case "cust"
										strCustNum = strItemValue

										strSQL = strSQL.Replace(":CN", SQLTextValue(strItemValue))
									Case "custnz"
										'NOP
									Case "name"
										' The name has its apostrophes removed instead of going
										' through SQLTextValue, so A'B becomes AB.
										strCustName = strItemValue.Replace("'", "")
										strSQL = strSQL.Replace(":CM", strCustName)
									Case "addr1"
										strSQL = strSQL.Replace(":CA", SQLTextValue(strItemValue))
									Case "addr2"
										'NOP
									Case "addr3"
										'NOP
									Case "city"
										strSQL = strSQL.Replace(":CC", SQLTextValue(strItemValue))
									Case "st"
										strSQL = strSQL.Replace(":CS", SQLTextValue(strItemValue))
									Case "branch"
										strSQL = strSQL.Replace(":CB", SQLTextValue(strItemValue))
									Case "slsrep"
										strSQL = strSQL.Replace(":SR", SQLTextValue(strItemValue))
									Case "balance"
										' Numeric fields are placed unquoted, so SQLNumberValue
										' substitutes 0 for anything that is not a plain
										' invariant-culture number.
										strSQL = strSQL.Replace(":ARB", SQLNumberValue(strItemValue))
									Case "lastpaydate"
										strSQL = strSQL.Replace(":LPD", SQLTextValue(strItemValue))
									Case "lastpayamt"
										strSQL = strSQL.Replace(":LPA", SQLNumberValue(strItemValue))
								End Select
							End If

						Catch ex As Exception

						End Try
					Loop While reader.Read()
				End Using


				' Properties missing from the item leave their placeholders in place, and
				' CleanUpCustSQL fills those with empty text or 0.
				strSQL = CleanUpCustSQL(strSQL)

				Using objConn As New SQLiteConnection(StrConn)
					objConn.Open()

					Dim objCmd As SQLiteCommand = objConn.CreateCommand
					' Because each item has its own transaction, a failed insert such as a
					' duplicate Num is rolled back alone without undoing earlier items.
					Dim objTrans As SQLiteTransaction = objConn.BeginTransaction()

					Using objTrans
						Try
							objCmd.CommandText = strSQL
							objCmd.ExecuteNonQuery()

							objTrans.Commit()

							mintCustLines += 1

						Catch ex As Exception
							mstrError = ex.Message

							' Only this exact message is treated as fatal. It is rethrown to the
							' outer Catch, which logs it and returns False.
							If mstrError = "Database is not open" Then
								PopulateCustDataTable = False
								Throw New Exception(mstrError)
							End If

							objTrans.Rollback()

							mintProblemCustLines += 1
							mstrProblemCustLines += "*** " & strCustNum & "-" & strCustName & " " & vbNewLine

						End Try
					End Using

				End Using
			Next

			Using objConn As New SQLiteConnection(StrConn)
				objConn.Open()

				Dim objCmd As SQLiteCommand = objConn.CreateCommand

				'update the lines count with the actual count (get rid of duplicates)
				objCmd.CommandText = "Update Files Set Lines = " & mintCustLines.ToString & " where Filename = 'CUSTS.JS'"
				' The count is written on a fresh connection after all items, outside any per-item
				' transaction.
				objCmd.ExecuteNonQuery()
			End Using

			PopulateCustDataTable = True

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : PopulateCustDataTable " & mstrError)
			PopulateCustDataTable = False
		End Try

	End Function


	''' <summary>
	''' Fills any placeholder left in a built statement: text placeholders become empty strings and
	''' numeric ones become 0. For example, VALUES ('C1',':CM',... becomes VALUES ('C1','',..., and
	''' ':LPD' becomes '0'. A statement with no colon after its first character is returned
	''' unchanged. If an exception occurs, the result is Nothing.
	''' </summary>
	Private Function CleanUpCustSQL(pstrSQL As String) As String
		Dim strSQL As String = pstrSQL
		Try
			' A colon inside the data also passes this test; the replacements below then change
			' only the named placeholders.
			If Not pstrSQL.IndexOf(":") > 0 Then
				CleanUpCustSQL = pstrSQL
				Exit Function
			End If
			strSQL = strSQL.Replace(":CN", "")
			strSQL = strSQL.Replace(":CM", "")
			strSQL = strSQL.Replace(":CA", "")
			strSQL = strSQL.Replace(":CC", "")
			strSQL = strSQL.Replace(":CS", "")
			strSQL = strSQL.Replace(":CB", "")
			strSQL = strSQL.Replace(":SR", "")
			strSQL = strSQL.Replace(":ARB", "0")
			strSQL = strSQL.Replace(":LPD", "0")
			strSQL = strSQL.Replace(":LPA", "0")
			CleanUpCustSQL = strSQL
		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(mstrError)
		End Try

	End Function

	''' <summary>
	''' make a value safe to place between quotes in a SQL statement
	''' </summary>
	''' <returns></returns>
	Private Function SQLTextValue(pstrValue As String) As String
		' Doubling apostrophes is how SQL writes a literal apostrophe inside a quoted string, so
		' A'B becomes A''B. Nothing becomes an empty string so the surrounding quotes stay
		' balanced.
		If pstrValue Is Nothing Then Return ""
		Return pstrValue.Replace("'", "''")
	End Function

	''' <summary>
	''' make a value safe to place as a number in a SQL statement
	''' </summary>
	''' <returns></returns>
	Private Function SQLNumberValue(pstrValue As String) As String
		Dim dblValue As Double
		' Parsing uses NumberStyles.Float with the invariant culture, so "12.50" passes, while
		' "1,234" or "12,5" fail and become "0". A passing value goes into the SQL as its own
		' trimmed text, not as the parsed Double.
		If pstrValue Is Nothing OrElse Not Double.TryParse(pstrValue, NumberStyles.Float, CultureInfo.InvariantCulture, dblValue) Then Return "0"
		Return pstrValue.Trim
	End Function

	''' <summary>
	''' CREATES CUSTOMER DATABASE INDEXES
	''' </summary>
	''' <returns></returns>
	Public Function CreateCustomerIndexes() As Boolean

		Dim objCmd As SQLiteCommand
		Dim strSQL As String


		Try
			Using objConn As New SQLiteConnection(StrConn)
				objConn.Open()
				objCmd = objConn.CreateCommand

				' The composite index orders rows by sales rep and then by customer name, matching
				' lookups that filter on Slsrep and sort by Customer. Creation fails if the index
				' already exists; that failure is logged and returned as False.
				strSQL = "CREATE INDEX [IDX_CUSTS_Slsrep_Customer] ON [CUSTS] ( "
				strSQL &= " [Slsrep]  ASC, "
				strSQL &= " [Customer]  ASC "
				strSQL &= " )"

				objCmd.CommandText = strSQL
				objCmd.ExecuteNonQuery()

				objCmd.Dispose()
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : Couldn't create sr-custnum idex :" & mstrError)
			Return False
		End Try

	End Function
#End Region

#Region "Prices"

	Public ReadOnly Property IntPriceLines As Int32
		Get
			Try
				' mintPriceLines holds the count set by the last LoadPriceCountFromDB or
				' InternalLoadPricesFromFile call. Return Nothing in an Int32 property yields 0.
				Return mintPriceLines
			Catch ex As Exception
				mstrError = ex.Message
				Return Nothing
			End Try

		End Get
	End Property


	Public ReadOnly Property IntProblemPriceLines As Int32
		Get
			Try
				' Counts the price lines rejected or malformed during the last
				' InternalLoadPricesFromFile run.
				Return mintProblemPriceLines
			Catch ex As Exception
				mstrError = ex.Message
				Return Nothing
			End Try

		End Get
	End Property


	Public Function ClearPrices() As Boolean

		Dim objCmd As SQLiteCommand
		Dim strSQL As String

		Try
			Using objConn As New SQLiteConnection(StrConn)
				objConn.Open()
				objCmd = objConn.CreateCommand

				strSQL = "DROP TABLE Price "
				Try
					objCmd.CommandText = strSQL
					objCmd.ExecuteNonQuery()
				Catch ex As Exception
					'don't really care about any failures - may not exist
					mstrError = ex.Message
					AddToLog(" *** : Could not drop table price. " & mstrError)
				End Try

				' The composite primary key allows one price row per customer and item pair. A
				' repeated pair fails its insert and is counted as a problem line during loading.
				strSQL = "CREATE TABLE PRICE (CustNum VARCHAR(6) NOT NULL, ItemNum VARCHAR(6) NOT NULL , SSU NUMERIC default 0 not null, U1Price REAL default 0.00 not null, U2Price REAL default 0.00 not null, U3Price REAL default 0.00 not null, U4Price REAL default 0.00 not null, U1Retail REAL default 0.00 not null, primary key (CustNum, ItemNum) )"
				Try
					objCmd.CommandText = strSQL
					objCmd.ExecuteNonQuery()
				Catch ex As Exception
					mstrError = ex.Message
					AddToLog(" *** : Could not create table price. " & mstrError)
				End Try
			End Using

			' Drop and create failures are only logged, so True means the connection opened, not
			' that PRICE exists.
			Return True

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : ClearPrices " & mstrError)
			Return False

		End Try


	End Function


	Public Function LoadPriceCountFromDB() As Boolean

		Dim objCmd As SQLiteCommand
		Dim objDR As SQLiteDataReader
		Dim strSQL As String

		Try
			Using objConn As New SQLiteConnection(StrConn)
				objConn.Open()
				objCmd = objConn.CreateCommand

				strSQL = "SELECT count(*) FROM Price "
				objCmd.CommandText = strSQL
				objDR = objCmd.ExecuteReader()
				objDR.Read()
				' count(*) returns exactly one row, so one Read suffices and column 0 holds the
				' total. This sets the same counter that IntPriceLines exposes.
				mintPriceLines = objDR(0)
				AddToLog(" Customers Loaded: " & mintPriceLines)

				objCmd.Dispose()
			End Using

			Return True

		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : LoadPrices " & mstrError)
			Return False
		End Try


	End Function


	''' <summary>
	'''Reload the price files from the new price file
	''' </summary>
	''' <returns></returns>
	Public Function LoadPricesFromFile(pstrPathFile As String) As Boolean

		Try
			' Any failure becomes False, with the details left in mstrError and the log.
			LoadPricesFromFile = InternalLoadPricesFromFile(pstrPathFile)
		Catch ex As Exception
			mstrError = ex.Message
			AddToLog(" *** : LoadPrices " & mstrError)
			Return False
		End Try

	End Function

	''' <summary>
	'''Reload the price files from the new price file
	''' </summary>
	''' <returns></returns>
	Private Function InternalLoadPricesFromFile(pstrPathFile As String) As Boolean
		' Parses a comma-delimited price file and inserts one PRICE row per line inside a single
		' transaction. Lines with fewer than eight fields are skipped uncounted, and extra fields
		' are ignored. Rejected or malformed lines are recorded, and once more than 20 problems
		' accumulate the load aborts with nothing committed.
		Dim objFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing


		Try

			'bulid a text parser to parse the info
			objFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(pstrPathFile)
			Dim ArrayStr() As String
			Dim objCmd As SQLiteCommand
			Dim objTrans As SQLiteTransaction
			Dim strSQL As String

			Dim strSQLTemplate As String = ""

			Using objConn As New SQLiteConnection(StrConn)
				objConn.Open()

				objCmd = objConn.CreateCommand
				' Every insert shares this transaction, so when "too many errors" is thrown the
				' Using block exits uncommitted and the whole file is rolled back.
				objTrans = objConn.BeginTransaction()

				With objCmd

					Using objTrans

						strSQL = "INSERT INTO Price (CustNum, ItemNum, SSU, U1Price, U2Price, U3Price, U4Price, U1Retail) VALUES (':CN',':IN',:SSU,:U1P,:U2P,:U3P,:U4P,:U1R); "
						strSQLTemplate = strSQL

						objFile.TextFieldType = FileIO.FieldType.Delimited
						objFile.SetDelimiters(",")

						mstrProblemPriceLines = ""
						mintPriceLines = 0
						mintProblemPriceLines = 0

						While objFile.EndOfData = False
							Try

								' ReadFields throws MalformedLineException for a line it cannot
								' parse, such as one with an unbalanced quoted field. That line is
								' counted with its line number rather than stopping the load.
								ArrayStr = objFile.ReadFields

								' A short line counts neither as loaded nor as a problem.
								If ArrayStr.Length < 8 Then Continue While	'skip short lines

								Try

									If ArrayStr IsNot Nothing Then

										'take the lines apart here, insert into the table and move on.
										strSQL = strSQLTemplate
										'CUST NUM
										strSQL = strSQL.Replace(":CN", SQLTextValue(ArrayStr(0)))

										'PRODUCT
										strSQL = strSQL.Replace(":IN", SQLTextValue(ArrayStr(1)))

										'SSU
										strSQL = strSQL.Replace(":SSU", SQLNumberValue(ArrayStr(2)))

										'U1P
										If ArrayStr(3).Trim = "" Then
											' A blank price field becomes 0. Non-blank values go
											' through modDEPGlobals.FormatSELTAVONumber with 2 and
											' True and are placed unquoted in the statement.
											strSQL = strSQL.Replace(":U1P", "0")
										Else
											strSQL = strSQL.Replace(":U1P", modDEPGlobals.FormatSELTAVONumber(ArrayStr(3), 2, True))
										End If

										'U2P
										If ArrayStr(4).Trim = "" Then
											strSQL = strSQL.Replace(":U2P", "0")
										Else
											strSQL = strSQL.Replace(":U2P", modDEPGlobals.FormatSELTAVONumber(ArrayStr(4), 2, True))
										End If

										'U3P
										If ArrayStr(5).Trim = "" Then
											strSQL = strSQL.Replace(":U3P", "0")
										Else
											strSQL = strSQL.Replace(":U3P", modDEPGlobals.FormatSELTAVONumber(ArrayStr(5), 2, True))
										End If

										'U4P
										If ArrayStr(6).Trim = "" Then
											strSQL = strSQL.Replace(":U4P", "0")
										Else
											strSQL = strSQL.Replace(":U4P", modDEPGlobals.FormatSELTAVONumber(ArrayStr(6), 2, True))
										End If

										'U1R
										If ArrayStr(7).Trim = "" Then
											strSQL = strSQL.Replace(":U1R", "0")
										Else
											strSQL = strSQL.Replace(":U1R", modDEPGlobals.FormatSELTAVONumber(ArrayStr(7), 2, True))
										End If

										objCmd.CommandText = strSQL
										objCmd.ExecuteNonQuery()

										mintPriceLines += 1

									End If

								Catch ex As Exception
									' The 21st problem throws "too many errors", and the outer
									' general Catch rethrows it, ending the load with False.
									' Indexes 0 and 1 are always in range here because short lines
									' were skipped above.
									mintProblemPriceLines += 1
									mstrProblemPriceLines += "*** " & ArrayStr(0).ToString & "-" & ArrayStr(1).ToString & " " & vbNewLine
									If mintProblemPriceLines > 20 Then Throw New Exception("too many errors")
								End Try

							Catch ex As FileIO.MalformedLineException
								mintProblemPriceLines += 1
								mstrProblemPriceLines += "*** line " & ex.LineNumber & " " & vbNewLine
								If mintProblemPriceLines > 20 Then Throw New Exception("too many errors")
							Catch ex As Exception
								mstrError = ex.Message
								' Rethrowing skips the commit below, so the transaction is
								' discarded when the Using block ends.
								Throw
							End Try

						End While
						objCmd.Dispose()
						objCmd = Nothing
						' The commit happens only after the whole file has been read.
						objTrans.Commit()

						If mintProblemPriceLines > 20 Then Throw New Exception("too many errors")

					End Using

					objTrans.Dispose()

					objFile.Dispose()

				End With

			End Using

			InternalLoadPricesFromFile = True
		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadPricesFromFile = False
			' The parser is disposed here as well, because the normal disposal after the commit is
			' skipped when an exception escapes.
			If objFile IsNot Nothing Then objFile.Dispose()
			AddToLog("*** " & mstrError)
		End Try

	End Function
#End Region

End Class
