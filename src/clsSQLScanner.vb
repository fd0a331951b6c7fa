' Holds the scanned-barcode workflow for the order selected in objSettings.ObjSelOrder, backed by
' the SQLite Scanner table. AddScan and AddScanWithItem insert scans. FindItems resolves rows
' whose ItemNum is 0 through ValidateItem and writes the found item number back. AddToOrder then
' turns unposted scans (SOLine = 0) into order lines and marks each handled row with
' UpdateScanLine. LoadScanner fills Dt for display, and DeleteScansForOrder clears an order's
' scans. Every public method opens and disposes its own connection, reports failure through a
' Boolean result plus StrError, and appends progress to StrLog.
Imports System.Data.SQLite
Imports System.IO
Public Class ClsSQLScanner
    ''' <summary>
    ''' Set by the catch blocks throughout the class. No method clears it, so it holds the last
    ''' failure message until a caller overwrites it through StrError.
    ''' </summary>
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    ''' <summary>
    ''' Grows one line per AddToLog call for the life of the instance, and is emptied only by
    ''' ClearLog or by assigning StrLog.
    ''' </summary>
    Private mstrLog As String = ""
    Private mstrInvalidItems As String = ""

    'The class sets these attributes after executing a method ( Except tmessage)
    Public Property StrError() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    Public Property StrMessage() As String
        Get

            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value

        End Set
    End Property

    'This attribute contains the logged ExecutionStep Messages
    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal Value As String)
            mstrLog = Value
        End Set
    End Property

    ''' <summary>
    ''' Called from the constructor so each new scanner starts with an empty log. The catch only
    ''' guards the assignment and is not expected to fire.
    ''' </summary>
    Public Function ClearLog() As Boolean
        Try
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    'This method adds a message to the log
    Private Sub AddToLog(ByVal pstrMessage As Object)
        Try
            ' The parameter is an Object, so & converts numbers such as row counts to text before
            ' the CRLF-terminated line is appended.
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Public Property StrInvalidItems() As String
        Get
            Return mstrInvalidItems
        End Get
        Set(ByVal Value As String)
            mstrInvalidItems = Value
        End Set
    End Property

    Public Sub New()
        ClearLog()
        AddToLog("clsSQLScanner: New")
        ' Bumps a counter kept on objSettings, so every construction of this class is counted
        ' there.
        objSettings.intScannerInstance += 1
        'Here You Should Initialize Any Dependent Objects
        If mdt Is Nothing Then
            ' Gives Dt an empty table at construction, so a BindingSource can attach before
            ' LoadScanner runs.
            mdt = New DataTable
        End If

    End Sub


    'Relase references to any dependent objects here
    Public Sub Cleanup()
        Try
            AddToLog("clsSQLScanner: Cleanup")
        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    Public Event DisplayUIMessage(ByVal pstrMessage As String)


    ''' <summary>
    ''' The grid table filled by LoadScanner. ResetDT swaps in a new instance on each load, so
    ''' anything still holding the old reference keeps seeing the old rows.
    ''' </summary>
    Private mdt As DataTable
    'Has to be exposed for the BindingSource to work
    Property Dt() As DataTable
        Get
            Return mdt
        End Get
        Set(ByVal Value As DataTable)
            mdt = Value
        End Set
    End Property

    ReadOnly Property IntCount() As Integer
        Get
            Try
                ' Returns 0 instead of throwing when Dt has been set to Nothing, and records the
                ' exception text in StrError.
                Return Dt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Discards the previous table rather than clearing it, so columns from an earlier query shape
    ''' cannot carry into the next Load.
    ''' </summary>
    Private Function ResetDT() As Boolean
        Try
            If mdt IsNot Nothing Then
                mdt = Nothing
            End If
            mdt = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    'PSTRFILTER IS OF THE FORM SCANNER.STREGION = 'GOODS'
    Public Function LoadScanner(ByVal pstrFilter As String) As Boolean
        Try
            ' The fresh table takes its columns from whatever the reader returns, here the
            ' combined columns of Scanner, orderlines and Items.
            ResetDT()
            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()
                Dim mstrSQL As String

                ' Scanner rows are always kept and matched to Items on ItemNum. Only the warehouse
                ' of the selected order passes the Where clause. orderlines is left-joined for the
                ' current order, so its columns are null for scanned items not yet on the order.
                mstrSQL = "Select * from Scanner S left Join orderlines L on (L.OrderID = " & objSettings.ObjSelOrder.IntOrderID.ToString & " and L.ItemNum =S.ItemNum) Join Items I on (I.ItemNum =S.ItemNum)" & " Where I.Whse = @Whse "

                ' The caller's filter is appended verbatim after "and". An empty or
                ' whitespace-only filter adds nothing, so all scans for the warehouse are
                ' returned.
                If pstrFilter.Trim.Length > 0 Then mstrSQL += " and " & pstrFilter

                mobjCommand.CommandText = mstrSQL
                ' A null warehouse is bound as an empty string, which matches only items whose
                ' Whse is empty.
                mobjCommand.Parameters.AddWithValue("@Whse", If(objSettings.ObjSelOrder.StrWhse, ""))

                Dim mobjReader As SQLiteDataReader

                mobjReader = mobjCommand.ExecuteReader()
                ' DataTable.Load reads the reader to its end, and the log line records how many
                ' rows arrived.
                mdt.Load(mobjReader)
                AddToLog(" Loaded: " & mdt.Rows.Count)
                mobjCommand.Dispose()
                mobjCommand = Nothing
            End Using


            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItems " & mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Removes every Scanner row for the given order, whether posted or not. It returns True even
    ''' when no row matched.
    ''' </summary>
    Public Function DeleteScansForOrder(ByVal pintOrderID As Integer) As Boolean
        Try

            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()


                Dim mstrSQL As String = " Delete From Scanner where OrderID = :O "
                ' The ":O" token is replaced by the integer's text, so the statement sent is, for
                ' example, "Delete From Scanner where OrderID = 42".
                mstrSQL = mstrSQL.Replace(":O", pintOrderID)

                mobjCommand.CommandText = mstrSQL

                mobjCommand.ExecuteNonQuery()

                mobjCommand.Dispose()
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DeleteScansForOrder " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one scan for the currently selected order. ItemNum is not supplied here, so that
    ''' column takes whatever the table gives it.
    ''' </summary>
    Public Function AddScan(ByVal pintLineNum As Integer, ByVal pstrBarcode As String, ByVal pstrBarcodeType As String) As Boolean
        Try

            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()


                Dim mstrSQL As String = " INSERT INTO Scanner (OrderID, LineNum, Barcode, BarcodeType) "
                mstrSQL += " Values ( :O, :LN, @BC, @TY )"
                ' The order ID and line number are spliced in as text, while barcode and type are
                ' bound parameters. A null barcode or type is stored as an empty string.
                mstrSQL = mstrSQL.Replace(":O", objSettings.ObjSelOrder.IntOrderID.ToString)
                mstrSQL = mstrSQL.Replace(":LN", pintLineNum)

                mobjCommand.CommandText = mstrSQL
                mobjCommand.Parameters.AddWithValue("@BC", If(pstrBarcode, ""))
                mobjCommand.Parameters.AddWithValue("@TY", If(pstrBarcodeType, ""))

                mobjCommand.ExecuteNonQuery()

                mobjCommand.Dispose()

            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : AddScan " & mstrError)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same insert as AddScan but also stores the item number, so the row already carries an
    ''' ItemNum when it is written.
    ''' </summary>
    Public Function AddScanWithItem(ByVal pintLineNum As Integer, ByVal pstrBarcode As String, ByVal pstrBarcodeType As String,
                                    ByVal pstrItemNum As String) As Boolean
        Try

            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()


                ' Its error log line uses the same "AddScan" label as AddScan, so log entries from
                ' the two methods cannot be told apart by label.
                Dim mstrSQL As String = " INSERT INTO Scanner (OrderID, LineNum, Barcode, BarcodeType, ItemNum) "
                mstrSQL += " Values ( :O, :LN, @BC, @TY, @IN )"
                mstrSQL = mstrSQL.Replace(":O", objSettings.ObjSelOrder.IntOrderID.ToString)
                mstrSQL = mstrSQL.Replace(":LN", pintLineNum)

                mobjCommand.CommandText = mstrSQL
                mobjCommand.Parameters.AddWithValue("@BC", If(pstrBarcode, ""))
                mobjCommand.Parameters.AddWithValue("@TY", If(pstrBarcodeType, ""))
                mobjCommand.Parameters.AddWithValue("@IN", If(pstrItemNum, ""))

                mobjCommand.ExecuteNonQuery()

                mobjCommand.Dispose()

            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : AddScan " & mstrError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Working table shared by FindItems and AddToOrder. Each of them rebuilds it through
    ''' ResetScannerDT before loading, so its columns depend on which method ran last.
    ''' </summary>
    Private mdtScanner As DataTable
    Property DtScanner() As DataTable
        Get
            Return mdtScanner
        End Get
        Set(ByVal Value As DataTable)
            mdtScanner = Value
        End Set
    End Property
    ''' <summary>
    ''' Same replace-not-clear approach as ResetDT, applied to mdtScanner.
    ''' </summary>
    Private Function ResetScannerDT() As Boolean
        Try
            If mdtScanner IsNot Nothing Then
                mdtScanner = Nothing
            End If
            mdtScanner = New DataTable
            Return True
        Catch ex As Exception
            AddToLog(ex.Message)
            Return False
        End Try
    End Function

    Private mintCount As Integer = 0
    Private mstrProblemCount As String = ""
    Private mintProblemCount As Integer = 0

    ''' <summary>
    ''' Two phases. It first reads the distinct unresolved scans (ItemNum = 0) for the order into
    ''' mdtScanner. It then resolves each barcode and writes the found item number and notes back.
    ''' Barcodes that cannot be resolved are listed in StrInvalidItems instead.
    ''' </summary>
    Public Function FindItems(pintOrderID As Integer) As Boolean
        Try
            ResetScannerDT()
            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mstrSQL As String

                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()
                ' DISTINCT on LineNum, Barcode and BarcodeType collapses repeated identical scans
                ' on the same line into one lookup.
                mstrSQL = "Select distinct LineNum, Barcode, BarcodeType from Scanner S Left Join Items I on (I.ItemNum =S.ItemNum) Where S.OrderID = " & pintOrderID.ToString & " and S.ItemNum = 0"
                mobjCommand.CommandText = mstrSQL

                Dim mobjReader As SQLiteDataReader

                mobjReader = mobjCommand.ExecuteReader()
                Try
                    ' A Load failure is swallowed here, so the method carries on with whatever
                    ' rows were loaded, possibly none.
                    mdtScanner.Load(mobjReader)
                Catch ex As Exception
                End Try
                AddToLog(" Loaded: " & mdtScanner.Rows.Count)
            End Using
            Try
                ' Rebuilt on every call. After the loop it lists only this run's unresolved
                ' barcodes, one per line.
                mstrInvalidItems = ""
                'look at all items in scanner  now that they are in the scanner table.
                For mintCount As Integer = 0 To mdtScanner.Rows.Count - 1
                    'will encounter different barcodes and itemnum values
                    mstrBarcodeNotes = ""
                    ' The barcode is padded to 15 characters. ValidateItem trims its argument, so
                    ' the padding does not reach the lookup. The outcome is read from mobjItem
                    ' afterwards, not from the return value.
                    ValidateItem(mdtScanner.Rows(mintCount).Item("Barcode").ToString.PadRight(15, " "))
                    ' Val of an empty or non-numeric item number is 0, so both "not found" and the
                    ' blank-barcode case land here. The padded barcode and its type are added to
                    ' the invalid list.
                    If Val(mobjItem.StrItemNum) = 0 Then
                        mstrInvalidItems += "Invalid UPC: " & mdtScanner.Rows(mintCount).Item("Barcode").ToString.PadRight(15, " ") & " *** " &
                            mdtScanner.Rows(mintCount).Item("BarcodeType") & vbCrLf
                    Else

                        Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                            mobjSQLConn.Open()
                            Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()

                            ' LineNum is spliced in from the row. The "ItemNum = 0" condition
                            ' updates only rows still unresolved, so a row already resolved by an
                            ' earlier pass is left alone.
                            Dim mstrSQL As String = "Update Scanner set ItemNum = @ItemNum, BarcodeNotes = @Notes Where OrderID = " & pintOrderID.ToString & " and LineNum = " & mdtScanner.Rows(mintCount).Item("LineNum") &
                                    " and Barcode = @Barcode and ItemNum = 0 "

                            mobjCommand.CommandText = mstrSQL
                            mobjCommand.Parameters.AddWithValue("@ItemNum", If(mobjItem.StrItemNum, ""))
                            ' mstrBarcodeNotes is reset before each lookup, so a stale note from
                            ' the previous row is not written to this one.
                            mobjCommand.Parameters.AddWithValue("@Notes", If(mstrBarcodeNotes, ""))
                            mobjCommand.Parameters.AddWithValue("@Barcode", mdtScanner.Rows(mintCount).Item("Barcode").ToString)
                            mobjCommand.ExecuteNonQuery()
                            mobjCommand.Dispose()
                            mobjCommand = Nothing
                        End Using
                    End If
                Next
            Catch ex As Exception
                mstrError = ex.Message
            End Try

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItems " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The item most recently looked up or loaded. ValidateItem, FindItemUsingCALRODORLogic and
    ''' AddToOrder all replace or read it, and AddToOrder's unit checks see whichever item was
    ''' loaded last.
    ''' </summary>
    Private mobjItem As New ClsSQLItem
    Private mstrBarcodeNotes As String = ""
    Private mstrValidationMessage As String = ""
    ''' <summary>
    ''' The result is read from mobjItem, not from the return value. A blank barcode appends to
    ''' mstrValidationMessage and leaves mobjItem with no item.
    ''' </summary>
    Public Function ValidateItem(ByVal pstrBarcode As String) As Boolean
        Try

            ' Nothing in the method sets the result to True, so callers judge success only through
            ' mobjItem.StrItemNum, as FindItems does.
            ValidateItem = False
            pstrBarcode = pstrBarcode.Trim
            If pstrBarcode.Length = 0 Then
                ValidateItem = False
                ' Replaces mobjItem before throwing, so a blank barcode leaves an empty item
                ' rather than the previous row's item for the caller to read.
                mobjItem = New ClsSQLItem
                Throw New Exception("Barcode invalid: length zero.")
            End If

            If mobjItem IsNot Nothing Then
                mobjItem.Cleanup()
                mobjItem = Nothing
            End If
            mobjItem = New ClsSQLItem

            ' The catch appends failures to mstrValidationMessage. That message only accumulates
            ' and is not reset inside this class.
            mobjItem.FindViaCALRODORLogic(pstrBarcode, "None")

        Catch ex As Exception
            mstrValidationMessage += ex.Message & vbCrLf
        End Try
    End Function

    ''' <summary>
    ''' Tries a fixed ladder of barcode variants chosen by length, stopping at the first hit. Each
    ''' hit loads mobjItem, records a "Case" label in mstrBarcodeNotes and returns True. Any
    ''' exception yields False with its text in StrError.
    ''' </summary>
    Private Function FindItemUsingCALRODORLogic(ByVal pstrBarcode As String, Optional ByVal pstrBCType As String = "None") As Boolean

        FindItemUsingCALRODORLogic = False
        Dim mSearchbarcode As String
        Dim mstrCheckItem As String = ""
        Try
            pstrBarcode = pstrBarcode.Trim
            mSearchbarcode = pstrBarcode

            mstrCheckItem = pstrBarcode

            'Test for length less than 6, pad with zeros.

            If mstrCheckItem.Length < 6 Then
                ' Short codes are left-padded, so "1234" becomes "001234" and is then treated as a
                ' 6-digit code everywhere below, including mSearchbarcode.
                mstrCheckItem = mstrCheckItem.PadLeft(6, "0")
                mSearchbarcode = mstrCheckItem
            End If

            'For 6 digit barcodes
            'If 6 character number
            '   A) Search Item ( Note: we used to search for scan and then item)
            '   B) Search scan
            '       Rule: check digit expanded to 11 or 12 maybe on the scan
            'if not zero prefix this

            If mstrCheckItem.Length = 6 Then
                ' A 6-digit code is tried as an item number first and then as a scan barcode. On
                ' both misses it falls through to the expansion attempts under Case 6.
                If mobjItem.LoadItem(mstrCheckItem) Then
                    mstrBarcodeNotes = "Case 1: 6-digit found in Item file"
                    FindItemUsingCALRODORLogic = True
                    Exit Function
                Else
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 1a: 6-digit found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If
                End If

            Else  'ELSE LENGTH OF BARCODE IS NOT 6

                'For 7+ digit barcodes
                'first check scan barcode for exact match
                '   A) Any 7 or more digit barcode that matches one in scan file which has prevwhse of X, U , C or D etc.
                If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                    mstrBarcodeNotes = "Case 2: Exact match in Scan file"
                    FindItemUsingCALRODORLogic = True
                    Exit Function
                End If
            End If    'END OF LENGTH 6 ELSE multi test

            'Then based on the length of the barcode take different actions
            Select Case mstrCheckItem.Length
                ' Reached only by 6-digit codes missed above and by 7+ digit codes with no exact
                ' scan match. Lengths 7, 9 and over 14 end in Case Else.
                Case 6
                    'Expand  and Load then load
                    mstrCheckItem = ExpandUPC(mstrCheckItem)
                    ' An empty result from ExpandUPC skips both lookups. Otherwise the expanded
                    ' form is tried, then the same form with CalculateCheckDigit applied.
                    If mstrCheckItem.Length > 0 Then
                        If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                            mstrBarcodeNotes = "Case 3a: 6-digit Expanded (11) in Scan file"
                            FindItemUsingCALRODORLogic = True
                            Exit Function
                        Else
                            mstrCheckItem = CalculateCheckDigit(mstrCheckItem)
                            If mstrCheckItem.Length > 0 Then
                                If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                                    mstrBarcodeNotes = "Case 3b: 6-digit Expanded (12) in Scan file"
                                    FindItemUsingCALRODORLogic = True
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                ' 8-digit codes branch on the scanner-reported type. The type text is upper-cased,
                ' so "ean-8" and "EAN-8" both match.
                Case 8
                    ' if the pstrBCType  is EAN_8 the use what in current scan routine for 8 digit UPCs
                    ' Remove ck=digit if it is zero
                    ' Load item if possible
                    Select Case pstrBCType.ToUpper
                        Case "EAN8", "EAN-8"
                            ' Substring(6, 1) is the seventh character. For "12345604" it is "0",
                            ' so "123456" is tried in the Item file, and a miss ends the search
                            ' with False without trying the later 8-digit cases.
                            If mstrCheckItem.Substring(6, 1) = "0" Then
                                mstrCheckItem = mstrCheckItem.Substring(0, 6)

                                If mobjItem.LoadItem(mstrCheckItem) Then
                                    mstrBarcodeNotes = "Case 4: 8-digit CALRODOR Item found in Item file"
                                    FindItemUsingCALRODORLogic = True
                                    Exit Function
                                Else
                                    mstrCheckItem = mSearchbarcode
                                    FindItemUsingCALRODORLogic = False
                                    Exit Function
                                End If


                            End If
                    End Select

                    'all others use new scan routine for 8 digit UPCs.
                    'Strip off first and last, then expand and load.

                    Dim mstrTestPre As String = ""
                    ' Takes the six characters after the first, so "01234565" gives "123456". That
                    ' value is expanded and tried as a scan, then tried again with a check digit
                    ' added.
                    mstrCheckItem = mSearchbarcode.Substring(1, 6)
                    'Try expanding -6 digits
                    mstrCheckItem = ExpandUPC(mstrCheckItem)
                    If mstrCheckItem.Length > 0 Then
                        Dim lstrB1 As String = mstrCheckItem
                        mstrTestPre = ZeroSuppressUPC(lstrB1)

                        If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                            mstrBarcodeNotes = "Case 5a: 8-digit Inner 6 Expanded (11) found in Scan file"
                            FindItemUsingCALRODORLogic = True
                            Exit Function
                        Else
                            ' Any miss on this path resets mstrCheckItem to the original barcode
                            ' so the next step starts from it.
                            mstrCheckItem = CalculateCheckDigit(mstrCheckItem)
                            If mstrCheckItem.Length > 0 Then
                                If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                                    mstrBarcodeNotes = "Case 5b: 8-digit Inner 6 Expanded (12) found in Scan file"
                                    FindItemUsingCALRODORLogic = True
                                    Exit Function
                                Else
                                    mstrCheckItem = mSearchbarcode
                                End If
                            Else
                                mstrCheckItem = mSearchbarcode
                            End If
                        End If
                    Else
                        mstrCheckItem = mSearchbarcode
                    End If

                    ' Falls back to the unexpanded inner six and then to the first six as an item
                    ' number. For "01234565" that is "123456" in the Scan file, then "012345" in
                    ' the Item file.
                    mstrCheckItem = mSearchbarcode.Substring(1, 6)
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 6: 8-digit Inner 6 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If
                    mstrCheckItem = mSearchbarcode
                    mstrCheckItem = mstrCheckItem.Substring(0, 6)
                    If (mobjItem.LoadItem(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 7: 8-digit First 6 found in Item file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If

                    FindItemUsingCALRODORLogic = False
                    Exit Function

                Case 10

                    'Test zero prefix
                    mstrCheckItem = "0" & mstrCheckItem
                    ' A leading zero makes 11 digits, and CalculateCheckDigit is applied. For
                    ' example "1234567890" becomes "01234567890" before the check digit is added
                    ' and looked up.
                    mstrCheckItem = CalculateCheckDigit(mstrCheckItem)
                    If mstrCheckItem.Length > 0 Then
                        If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                            mstrBarcodeNotes = "Case 10: 10-digit Add 0 and check digit found in Scan file"
                            FindItemUsingCALRODORLogic = True
                            Exit Function
                        End If
                    End If

                Case 11
                    ' Drops the last digit, so "12345678901" is looked up as "1234567890".
                    mstrCheckItem = mstrCheckItem.Substring(
                          0, mstrCheckItem.Length - 1)   'get first 10 numbers and see if the new barcode is found in the scan file.

                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 8: 11-digit First 10 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If

                    'Test CkDigit
                    mstrCheckItem = mSearchbarcode
                    ' Applies the check-digit step to the full 11 digits. A miss, or an empty
                    ' result from the helper, ends the search with False.
                    mstrCheckItem = CalculateCheckDigit(mstrCheckItem)

                    If mstrCheckItem.Length > 0 Then   'ok  valid 11 digit, new pstrBarcode to test for existence in scan
                        If mobjItem.LoadItemFromScan(mstrCheckItem) Then
                            mstrBarcodeNotes = "Case 9: 11-digit 1st 10+ck found in Scan file"
                            FindItemUsingCALRODORLogic = True
                            Exit Function
                        Else
                            mstrCheckItem = mSearchbarcode
                            FindItemUsingCALRODORLogic = False
                            Exit Function
                        End If
                    Else
                        mstrCheckItem = mSearchbarcode
                        FindItemUsingCALRODORLogic = False
                        Exit Function
                    End If

                Case 12
                    ' Takes the middle ten. For "123456789012" that is "2345678901" (index 1, ten
                    ' characters).
                    mstrCheckItem = mstrCheckItem.Substring(1, 10)
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 10: 12-digit Inside 10 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If

                    ' Next tries the first eleven, "12345678901", then the whole code with "00"
                    ' prepended, which gives a 14-character value.
                    mstrCheckItem = mSearchbarcode.Substring(0, 11)
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 11: 12-digit 1st 11 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If

                    'Test zero prefix
                    mstrCheckItem = "00" & mSearchbarcode
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 12: 12-digit Add 00 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If
                    FindItemUsingCALRODORLogic = False
                    Exit Function

                Case 13
                    ' Starts at index 2 and takes eleven characters, which is exactly the last
                    ' eleven of a 13-digit code.
                    mstrCheckItem = mstrCheckItem.Substring(2, 11)
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 13: 13-digit Last 11 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If
                    FindItemUsingCALRODORLogic = False
                    Exit Function

                Case 14
                    ' Starts at index 3 and takes eleven characters, again the last eleven, here
                    ' of a 14-digit code.
                    mstrCheckItem = mstrCheckItem.Substring(3, 11)
                    If (mobjItem.LoadItemFromScan(mstrCheckItem)) Then
                        mstrBarcodeNotes = "Case 14: 14-digit Last 11 found in Scan file"
                        FindItemUsingCALRODORLogic = True
                        Exit Function
                    End If
                    FindItemUsingCALRODORLogic = False
                    Exit Function
                ' Lengths 7, 9 and above 14 have no derived variants, so only the exact scan match
                ' tried earlier could have found them.
                Case Else
                    FindItemUsingCALRODORLogic = False
                    Exit Function
            End Select
            FindItemUsingCALRODORLogic = False

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Posts unposted scans (SOLine = 0) for the order to the selected order's lines in LineNum
    ''' order. Item rows add one unit each. A following "Q" row adds further quantity and a "U" row
    ''' changes the unit of the item just added. Every handled row is marked posted through
    ''' UpdateScanLine.
    ''' </summary>
    Public Function AddToOrder(ByVal pintOrderID As Integer, ByVal pintOrderType As Integer, Optional ByVal pintDefUnit As Integer = 0) As Boolean
        Try
            'This goes through the scanner table looking for OrderID and Not SOLine Scanned
            'Then loads the scans into the barcodes dt
            'Then go through each line and if the unitwild is set copy it 
            'if not, insert the next qty
            'if not, add the first unit of the item
            ResetScannerDT()
            Dim mstrSQL As String
            Dim mintDefRetail As Integer
            Dim mintDefUnitNum As Integer
            Dim mintBarcodeLineID As Integer
            Dim mstrBarcode As String = ""
            Dim mstrScanValue As String
            Dim mstrPriorUnitNum As String = "0"
            Dim mblnFirstScan As Boolean = True
            Dim mblnCheckForReturnItem As Boolean
            Dim mstrCheckTheseItems As String = ""
            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()
                ' With BlnAddItemsNotInFile set, the left join keeps scans with no Items match,
                ' and the ifnull calls give them StdSell 0 and unit flags 'N'. The inner join in
                ' the other branch drops such scans entirely.
                If objSettings.BlnAddItemsNotInFile = True Then
                    mstrSQL = "Select S.LineNum, S.Barcode, S.ItemNum, ifnull(I.StdSell,0) as StdSell, ifnull(I.U1SS,'N') as U1SS, ifnull(I.U2SS,'N') as U2SS, ifnull(I.U3SS, 'N') as U3SS, ifnull(I.U4SS,'N') as U4SS " &
                        "from Scanner S left Join Items I on (I.ItemNum =S.ItemNum) Where S.OrderID = " & pintOrderID.ToString & " and S.SOLine = 0 order by S.LineNum"

                Else
                    mstrSQL = "Select S.LineNum, S.Barcode, S.ItemNum, ifnull(I.StdSell,0) as StdSell, ifnull(I.U1SS,'N') as U1SS, ifnull(I.U2SS,'N') as U2SS, ifnull(I.U3SS, 'N') as U3SS, ifnull(I.U4SS,'N') as U4SS " &
                        "from Scanner S Join Items I on (I.ItemNum =S.ItemNum) Where S.OrderID = " & pintOrderID.ToString & " and S.SOLine = 0 order by S.LineNum"
                End If

                mobjCommand.CommandText = mstrSQL

                Dim mobjReader As SQLiteDataReader

                mobjReader = mobjCommand.ExecuteReader()
                Try
                    ' As in FindItems, a Load failure is swallowed and the loop runs over whatever
                    ' rows were loaded.
                    mdtScanner.Load(mobjReader)
                Catch ex As Exception
                End Try
                AddToLog(" Loaded: " & mdtScanner.Rows.Count)
                mobjCommand.Dispose()
                mobjCommand = Nothing
            End Using

            Try      'added to capture bad form in display scanner to add some exceptions for duplicate 
                ' Order type 1 turns on gathering item numbers for the closing return-items
                ' message.
                If pintOrderType = 1 Then mblnCheckForReturnItem = True Else mblnCheckForReturnItem = False
                For mintCount As Integer = 0 To mdtScanner.Rows.Count - 1
                    ' StdSell is read as an Integer and passed as the pintSSUnit argument when the
                    ' sales unit is chosen.
                    mintDefRetail = mdtScanner.Rows(mintCount).Item("StdSell")
                    mintDefUnitNum = DetermineSalesOrderUnit(pintDefUnit, mintDefRetail, mdtScanner.Rows(mintCount).Item("U1SS"),
                        mdtScanner.Rows(mintCount).Item("U2SS"), mdtScanner.Rows(mintCount).Item("U3SS"),
                        mdtScanner.Rows(mintCount).Item("U4SS"))


                    ' Rows whose ItemNum text is longer than seven characters take the barcode
                    ' path, which reads the scan value from Barcode. Shorter item numbers go to
                    ' the item-load branch below.
                    If Len(mdtScanner.Rows(mintCount).Item("ItemNum").ToString) > 7 Then
                        If mdtScanner.Rows(mintCount).Item("Barcode").ToString.Length > 6 Then
                            mstrScanValue = mdtScanner.Rows(mintCount).Item("Barcode")
                        Else
                            mstrScanValue = mdtScanner.Rows(mintCount).Item("Barcode")
                        End If

                        'is the barcode uw flag set?

                        Select Case mstrScanValue.Substring(0, 1)

                            Case "Q"

                                ' The digits after "Q" give a quantity through Val, so "Q3" gives
                                ' 3 and a non-numeric tail gives 0, which adds nothing.
                                mintBarcodeLineID = Val(mstrScanValue.Substring(1, mstrScanValue.Trim.Length - 1))
                                ' The first Q after an item subtracts one because that item row
                                ' already added one unit. Item then "Q3" passes 1 and then 2,
                                ' three in total. A second Q in a row adds its full value.
                                If mblnFirstScan = True Then
                                    mintBarcodeLineID -= 1
                                    mblnFirstScan = False
                                End If
                                ' Needs a preceding item row. Before any item, mstrBarcode is
                                ' empty and the Q is only marked posted.
                                If mstrBarcode.Trim.Length > 0 And mintBarcodeLineID > 0 Then
                                    If objSettings.ObjSelOrder.ObjLines.AddItem(mstrBarcode, mintBarcodeLineID, CStr(mintDefUnitNum)) = False Then
                                        Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)
                                    End If
                                End If
                            Case "U"
                                ' The digits after "U" select unit 1–4. Any other number matches
                                ' no case, and the row is still marked posted.
                                mintBarcodeLineID = Val(mstrScanValue.Substring(1, mstrScanValue.Trim.Length - 1))

                                If mstrBarcode.Trim.Length > 0 And mintBarcodeLineID > 0 Then
                                    Select Case mintBarcodeLineID
                                        Case 1
                                            ' The flags are read from mobjItem, which holds the
                                            ' last item loaded by this class, not from the current
                                            ' row. Unit 1 is also allowed on any order whose type
                                            ' is 1.
                                            If mobjItem.StrU1SS = "Y" Or objSettings.ObjSelOrder.IntType = 1 Then
                                                If (objSettings.ObjSelOrder.ObjLines.UpdateUnit(mstrBarcode, mstrPriorUnitNum, mintBarcodeLineID.ToString) = False) Then
                                                    Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)

                                                End If
                                            End If

                                        Case 2
                                            If mobjItem.StrU2SS = "Y" Then
                                                If (objSettings.ObjSelOrder.ObjLines.UpdateUnit(mstrBarcode, mstrPriorUnitNum, mintBarcodeLineID.ToString) = False) Then
                                                    Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)

                                                End If

                                            End If

                                        Case 3
                                            If mobjItem.StrU3SS = "Y" Then
                                                If (objSettings.ObjSelOrder.ObjLines.UpdateUnit(mstrBarcode, mstrPriorUnitNum, mintBarcodeLineID.ToString) = False) Then
                                                    Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)

                                                End If

                                            End If
                                        Case 4
                                            If mobjItem.StrU4SS = "Y" Then
                                                If (objSettings.ObjSelOrder.ObjLines.UpdateUnit(mstrBarcode, mstrPriorUnitNum, mintBarcodeLineID.ToString) = False) Then
                                                    Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)

                                                End If

                                            End If
                                    End Select
                                End If

                            Case Else   'add one item
                                ' An ordinary barcode adds one unit under the chosen default unit
                                ' and becomes the target for following Q and U rows. It also
                                ' resets the first-Q adjustment.
                                mstrBarcode = mdtScanner.Rows(mintCount).Item("Barcode")
                                'In the case of Q1 , Q3 Then only add the last one qtymultiple = 3, but we add one item

                                If objSettings.ObjSelOrder.ObjLines.AddItem(mstrBarcode, 1, CStr(mintDefUnitNum)) = False Then
                                    Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)
                                End If
                                ' mstrPriorUnitNum records the unit the item was added with, which
                                ' a later U row passes to UpdateUnit as the unit to change from.
                                mstrBarcode = mstrScanValue
                                mstrPriorUnitNum = mintDefUnitNum.ToString
                                mblnFirstScan = True      'always reset if it is a barcode type
                        End Select
                        ' Runs for item, Q and U rows alike on this path, so every handled row
                        ' leaves the SOLine = 0 set. A failure throws with the lines object's
                        ' error text.
                        If UpdateScanLine(pintOrderID, mdtScanner.Rows(mintCount).Item("LineNum")) = False Then
                            Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)

                        End If
                    Else  'it isn't a barcode it is an Item From The Scan UPC

                        ' Replaces mobjItem with a freshly loaded item so AddItem receives the
                        ' item object rather than a barcode.
                        mstrScanValue = mdtScanner.Rows(mintCount).Item("ItemNum")
                        If mobjItem IsNot Nothing Then
                            mobjItem.Cleanup()
                            mobjItem = Nothing
                        End If
                        mobjItem = New ClsSQLItem

                        If mobjItem.LoadItem(mdtScanner.Rows(mintCount).Item("ItemNum")) Then
                            If mblnCheckForReturnItem = True Then
                                ' Each item number is listed once. The check is a substring
                                ' Contains on the accumulated text, so it works on text, not on
                                ' whole numbers.
                                If mstrCheckTheseItems.Trim.Length = 0 Then
                                    mstrCheckTheseItems = mdtScanner.Rows(mintCount).Item("ItemNum") & vbCrLf
                                Else
                                    If mstrCheckTheseItems.Contains(mdtScanner.Rows(mintCount).Item("ItemNum")) = False Then
                                        mstrCheckTheseItems += mdtScanner.Rows(mintCount).Item("ItemNum") & vbCrLf
                                    End If

                                End If

                            End If
                            ' The item is added at quantity 1. The row is then marked posted, and
                            ' its ItemNum becomes the target for following Q and U rows.
                            If objSettings.ObjSelOrder.ObjLines.AddItem(mobjItem, 1, CStr(mintDefUnitNum)) = False Then
                                Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)
                            End If
                            If UpdateScanLine(pintOrderID, mdtScanner.Rows(mintCount).Item("LineNum")) = False Then
                                Throw New Exception(objSettings.ObjSelOrder.ObjLines.StrError)

                            End If
                            mstrBarcode = mstrScanValue
                            mstrPriorUnitNum = mintDefUnitNum.ToString
                            mblnFirstScan = True      'always reset if it is a barcode type
                        Else
                            ' A failed load leaves the row unposted, with SOLine still 0, so a
                            ' later AddToOrder run will try it again.
                            mstrError = "couldn't add item"
                        End If
                    End If
                Next
                ' Shown only for type-1 orders that gathered at least one item.
                If mstrCheckTheseItems.Trim.Length > 0 Then
                    MsgBox("These items aren't guaranteed return items: " & vbCrLf & mstrCheckTheseItems)
                End If
            Catch ex As Exception
                mstrError = ex.Message
            End Try
            ' An exception inside the loop stops the remaining rows. Its text is kept in StrError,
            ' yet the function still returns True, so callers must also look at StrError.
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : LoadItems " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks every Scanner row with this order and line as posted (SOLine = 1). AddToOrder's query
    ''' skips such rows afterwards.
    ''' </summary>
    Public Function UpdateScanLine(pintOrderID As Integer, ByVal pintLineNum As Integer) As Boolean
        Try

            Using mobjSQLConn As New SQLiteConnection(objSettings.ObjDatabase.StrConn)
                mobjSQLConn.Open()
                Dim mobjCommand As SQLiteCommand = mobjSQLConn.CreateCommand()

                Dim mstrSQL = "Update Scanner Set SOLine = 1 Where OrderID = " & pintOrderID.ToString & " and LineNum = " & pintLineNum.ToString
                mobjCommand.CommandText = mstrSQL
                mobjCommand.ExecuteNonQuery()
                mobjCommand.Dispose()
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : UpdateScanLine " & mstrError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the requested default unit (1–4) only when pintSSUnit differs from it and either the
    ''' order type is 1 or that unit's flag is "Y". Every other case returns 0.
    ''' </summary>
    Private Function DetermineSalesOrderUnit(ByVal pintDefUnit As Integer, pintSSUnit As Integer, ByVal pstrU1SS As String,
                                             ByVal pstrU2SS As String,
                                             ByVal pstrU3SS As String,
                                             ByVal pstrU4SS As String) As Integer

        Try
            Select Case pintDefUnit
                Case 1
                    ' An equal pintSSUnit takes this empty branch and falls to the final Return 0.
                    ' With default 2: pintSSUnit 2 gives 0, while pintSSUnit 3 with U2SS "Y" gives
                    ' 2.
                    If pintSSUnit = 1 Then
                    ElseIf objSettings.ObjSelOrder.IntType = 1 Then
                        Return 1
                    Else
                        If pstrU1SS = "Y" Then
                            Return 1
                        End If
                    End If

                Case 2
                    If pintSSUnit = 2 Then
                    ElseIf objSettings.ObjSelOrder.IntType = 1 Then
                        Return 2
                    Else
                        If pstrU2SS = "Y" Then
                            Return 2
                        End If
                    End If

                Case 3
                    If pintSSUnit = 3 Then
                    ElseIf objSettings.ObjSelOrder.IntType = 1 Then
                        Return 3
                    Else
                        If pstrU3SS = "Y" Then
                            Return 3
                        End If
                    End If

                Case 4
                    If pintSSUnit = 4 Then
                    ElseIf objSettings.ObjSelOrder.IntType = 1 Then
                        Return 4
                    Else
                        If pstrU4SS = "Y" Then
                            Return 4
                        End If
                    End If


                ' A default of 0, or anything outside 1–4, yields 0.
                Case Else
                    Return 0

            End Select

            Return 0
        Catch ex As Exception
            mstrError = ex.Message
            Return 0
        End Try
    End Function


End Class
