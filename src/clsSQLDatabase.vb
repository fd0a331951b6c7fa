' Manages a local SQLite database for an order-entry program. It prepares working folders, builds
' a fresh schema of tables, views and indexes, prunes finished orders and compacts the file.
' InitDatabase is the entry point: it creates the folders named in ObjSettings, then either builds
' the schema through CreateNewDatabase when no live file exists or loads file records from the
' existing one. Each database method opens its own short-lived connection inside a Using block.
' Most failures are caught, stored in mstrError and added to a text log that AddToLog grows and
' ClearLog empties, and the method returns False instead of throwing.
Imports System.Data.SQLite
Imports System.ComponentModel
Imports System.IO

Partial Public Class ClsSQLDatabase

    'error variable, if module error occurs store the error in this variable and pass back to calling sub
    Dim mstrError As String = ""
    Dim mstrMessage As String = ""
    Public Property StrError() As String
        'property for other modules to get the classes error msg
        Get
            Return mstrError
        End Get
        Set(ByVal value As String)
            mstrError = value
        End Set

    End Property

    Public Property StrMessage() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal value As String)
            mstrMessage = value
        End Set

    End Property

    Dim mstrLog As String = ""
    ''' <summary>
    ''' Exposes the accumulated log text. Assigning replaces the whole log, including lines already
    ''' added by AddToLog.
    ''' </summary>
    Public Property StrLog() As String
        Get
            Return mstrLog
        End Get
        Set(ByVal value As String)
            mstrLog = value
        End Set

    End Property
    'clearlog
    Public Function ClearLog() As Boolean
        ' The constructor calls this first, so each instance starts with an empty log.
        Try
            mstrLog = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    'add message to the log
    Public Sub AddToLog(ByVal pstrMessage)

        Try
            ' Each message becomes one CRLF-terminated line. The parameter has no declared type,
            ' so any value that VB can concatenate is accepted. The log only shrinks through
            ' ClearLog or the StrLog setter.
            mstrLog += pstrMessage & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    'sqlite database settings
    Dim mstrDBPathFile As String = ObjSettings.StrDBPathFile
    Dim mstrDBFile As String = ObjSettings.StrDBFilename
    Dim mdtSettings As DataTable

    'connection string for sqlite
    Dim mstrConn As String = "Data Source=DEData.db;Version=3"

    ' password for sqlitedb
    Dim mstrDBPass As String = "<db-password>"

    ''' <summary>
    ''' CreateNewDatabase clears this shared connection. The methods here open their own connections
    ''' instead of using it.
    ''' </summary>
    Dim mobjConn As SQLiteConnection

    ''' <summary>
    ''' The counters start at zero and the problem-line text starts empty. mstrProblemItemLines and
    ''' mintProblemItemLines have no initializer, so they start as Nothing and 0. VB's &amp; treats
    ''' Nothing as empty when it is concatenated.
    ''' </summary>
    Dim mdtClasses As DataTable
    Dim mintClassLines As Integer = 0
    Dim mstrProblemClassLines As String = ""
    Dim mintProblemClassLines As Integer = 0
    Dim mintCatLines As Integer = 0
    Dim mintProbCatLines As Integer = 0
    Dim mintSCLines As Integer = 0
    Dim mintProbSCLines As Integer = 0
    Dim mintPCLines As Integer = 0
    Dim mintProbPCLines As Integer = 0
    Dim mintBRLines As Integer = 0
    Dim mintProbBRLines As Integer = 0
    Dim mintPHLines As Integer = 0
    Dim mintProbPHLines As Integer = 0

    Dim mdtItems As DataTable
    Dim mintItemLines As Integer = 0
    Dim mstrProblemItemLines As String
    Dim mintProblemItemLines As Integer

    Dim mdtScans As DataTable
    Dim mintScanLines As Integer = 0
    Dim mstrProblemScanLines As String = ""
    Dim mintProblemScanLines As Integer = 0

    Dim mdtCusts As DataTable
    Dim mintCustLines As Integer = 0
    Dim mstrProblemCustLines As String = ""
    Dim mintProblemCustLines As Integer = 0

    Dim mintPriceLines As Integer = 0
    Dim mstrProblemPriceLines As String = ""
    Dim mintProblemPriceLines As Integer = 0

    Dim mintHotListLines As Integer = 0
    Dim mstrProblemHotListLines As String = ""
    Dim mintProblemHotListLines As Integer = 0

    Dim mintHotListItemLines As Integer = 0
    Dim mstrProblemHotListItemLines As String = ""
    Dim mintProblemHotListItemLines As Integer = 0

    Dim mintVoidsLines As Integer = 0
    Dim mstrProblemVoidsLines As String = ""
    Dim mintProblemVoidsLines As Integer = 0

    Dim mdtOrders As DataTable
    Dim mintOrderLines As Integer = 0
    Dim mstrProblemOrderLines As String = ""
    Dim mintProblemOrderLines As Integer = 0
    Dim mobjOrders As SQLiteDataReader

    Dim mdtFiles As DataTable
    Dim mobjFile As ClsSELTAVOFile

    Public Sub New()
        ' Field initializers have already read ObjSettings by this point, so it must be available
        ' before construction. Any exception here is logged rather than raised, so the caller
        ' still gets an instance.
        Try
            'Try to clear log, ignore any errors
            ClearLog()

            AddToLog("clsSQLDatabase: New")

            'increment instance counter
            objSettings.intDatabaseInstance += 1

            'create datatable object if it doesnt exist
            If Me.mdtSettings Is Nothing Then
                AddToLog("...create new mdtSettings.")
                Me.mdtSettings = New DataTable
            End If

        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    Public Sub Cleanup()
        ' Logs the row count before releasing mdtSettings, which leaves a trace of how much
        ' settings data the instance held.
        Try
            AddToLog("clsSQLDatabase: Cleanup")

            'close and dispose of datatable dbsettings
            If Not Me.mdtSettings Is Nothing Then
                AddToLog("...mdtSettings: " & Me.mdtSettings.Rows.Count)
                Me.mdtSettings.Clear()
                Me.mdtSettings.Dispose()
            End If

        Catch ex As Exception
            AddToLog("***" & ex.Message)
        End Try
    End Sub

    Public Function Vacuum() As Boolean
        Try
            Dim objResult As Integer = -1

            Using objConn As New SQLiteConnection(Me.StrConn)
                objConn.Open()
                Dim objCmd As SQLiteCommand = objConn.CreateCommand()
                objCmd.CommandText = "PRAGMA page_size=4096; vacuum"
                objResult = objCmd.ExecuteNonQuery()
                objCmd.Dispose()
                AddToLog(" Vacuum result: " & objResult)
            End Using

            Return True
        Catch ex As Exception
            ' Unlike the other methods, this reports the error in a message box rather than in
            ' mstrError or the log.
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    'IMPORTANT: delete old orders when pulling new history.
    Public Function DeleteHistory() As Boolean
        ' Declared outside the Try so that Finally can dispose it whichever path is taken.
        Dim cmd As New SQLiteCommand

        Try
            Using objConn As New SQLiteConnection(Me.StrConn)
                objConn.Open()

                cmd = objConn.CreateCommand
                Dim intResults As Integer

                ' Make the delete process part of a transaction.
                Using tTran As SQLiteTransaction = objConn.BeginTransaction
                    Try
                        Try
                            ' Removes status 9 orders outright, and status 2 orders whose entry
                            ' date is on or before the date 14 days back. date('now') is UTC and
                            ' returns YYYY-MM-DD, the same form that CURRENT_DATE gives EntryDt,
                            ' so the text comparison orders correctly. Example: an order entered
                            ' exactly 14 days ago matches because of <=, while one entered 13 days
                            ' ago is kept.
                            cmd.CommandText = " Delete from orders where status = 9 or (status = 2 and entrydt <= date('now','-14 day')) "
                            intResults = cmd.ExecuteNonQuery()
                            AddToLog(" Deleted Orders: " & intResults)
                        Catch ex As Exception
                            ' Rethrowing sends control to the handler below, which rolls back and
                            ' skips the second delete.
                            Throw New System.Exception(ex.Message)
                        End Try
                        Try
                            ' Runs after the order delete so that the lines of orders just removed
                            ' are now orphans and are caught here, along with any lines that
                            ' already had no order. Reversing the two steps would leave those
                            ' lines behind.
                            cmd.CommandText = " Delete from orderlines where orderid not in (select orderid from orders) "
                            intResults = cmd.ExecuteNonQuery()
                            AddToLog(" Deleted Lines: " & intResults)
                        Catch ex As Exception
                            Throw New System.Exception(ex.Message)
                        End Try
                        tTran.Commit()
                        DeleteHistory = True
                        AddToLog(" Deleted Canceled and History Orders. ")
                    Catch ex As Exception
                        mstrError = ex.Message
                        AddToLog(mstrError)
                        ' Undoes the first delete when the second one fails, so no lines are left
                        ' pointing at deleted orders.
                        tTran.Rollback()
                        DeleteHistory = False
                    End Try
                End Using
            End Using
            ' The function name holds the result set inside the transaction block. A failure to
            ' open the connection or start the transaction goes to the outer handler instead.
            Return DeleteHistory
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        Finally
            cmd.Dispose()
        End Try
    End Function
    Public Function InitDatabase() As Boolean
        ' Returns False only when the outer block throws. A failure to detect, create or load the
        ' database is logged but still yields True, so callers must check StrError to notice it.
        Try

            'Make sure necessary directories exist.
            InternalCreateDirectories()

            Try
                ' A missing live file leads to a full schema build. An existing file is kept and
                ' its file records are loaded, so schema changes in CreateNewDatabase do not reach
                ' databases that already exist.
                If Not DoesLiveDatabaseExist() Then
                    If Not CreateNewDatabase() Then
                        Throw New Exception("Could not create new database.")
                    End If
                Else
                    LoadFilesFromDB()
                End If
            Catch ex As Exception
                mstrError = "***: " & ex.Message
                AddToLog(mstrError)
                'return true even through exception, because this is not necessarily fatal.
            End Try

            Return True
        Catch ex As Exception
            mstrError = "*** : InitDatabase :" & ex.Message
            AddToLog(mstrError)
            'If we get an exception here, this is probably fatal, should return false.
            Return False
        End Try
    End Function

    Private Function InternalCreateDirectories() As Boolean
        'This function is typically called only once before database is created.
        Try

            ' Each folder is created only when absent, and CreateDirectory also builds any missing
            ' parent folders. The first exception ends the method, so the folders after it in this
            ' sequence are not attempted.
            If Not Directory.Exists(ObjSettings.StrLocalImportPath) Then
                AddToLog("Creating Directory: " & ObjSettings.StrLocalImportPath)
                Directory.CreateDirectory(ObjSettings.StrLocalImportPath)
            End If

            If Not Directory.Exists(ObjSettings.StrLocalExportPath) Then
                AddToLog("Creating Directory: " & ObjSettings.StrLocalExportPath)
                Directory.CreateDirectory(ObjSettings.StrLocalExportPath)
            End If

            If Not Directory.Exists(ObjSettings.StrLocalSavePath) Then
                AddToLog("Creating Directory: " & ObjSettings.StrLocalSavePath)
                Directory.CreateDirectory(ObjSettings.StrLocalSavePath)
            End If

            If Not Directory.Exists(ObjSettings.StrCALRODOROfficePath) Then
                AddToLog("Creating Directory: " & ObjSettings.StrCALRODOROfficePath)
                Directory.CreateDirectory(ObjSettings.StrCALRODOROfficePath)
            End If

            If Not Directory.Exists(ObjSettings.StrTempPath) Then
                AddToLog("Creating Directory: " & ObjSettings.StrTempPath)
                Directory.CreateDirectory(ObjSettings.StrTempPath)
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : InternalCreateDirectories " & mstrError)
            Return False
        End Try

    End Function

    Private Function DoesLiveDatabaseExist() As Boolean
        'This function is typically called only once before database is created.
        Try
            ' Only the file's presence is checked, not its content or schema, so any file at that
            ' path counts as the live database.
            If Not File.Exists(ObjSettings.StrDBPathFile) Then
                AddToLog("Live Database doesnt exists at: " & ObjSettings.StrDBPathFile)
                Return False
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : DoesLiveDatabaseExist " & mstrError)
            Return False
        End Try


    End Function

    Private Function MoveDBToLiveLocation() As Boolean
        'Moves the sample database to the live location.
        Try
            Dim strDBFileName As String = ObjSettings.StrDBFilename
            ' The sample is expected beside the executable, under the same filename as the live
            ' database.
            Dim strSampleDBPath As String = Application.StartupPath & "\" & strDBFileName
            If Not File.Exists(strSampleDBPath) Then
                AddToLog("... " & strSampleDBPath)
                Throw New Exception("Sample database doesn't exist")
            End If

            Dim strLiveDbPath As String = ObjSettings.StrDBPathFile
            ' Both branches copy the sample. The overwrite flag only matters when the target
            ' exists, so the split mainly changes the log message.
            If File.Exists(strLiveDbPath) Then
                'replace file
                AddToLog("...Replace database with sample: " & strLiveDbPath)
                File.Copy(strSampleDBPath, strLiveDbPath, True)
            Else
                'new file
                AddToLog("...Copy sample database to: " & strLiveDbPath)
                File.Copy(strSampleDBPath, strLiveDbPath, False)
            End If

            'sanity check.
            If Not File.Exists(strLiveDbPath) Then
                Throw New Exception("could not move sample to live location")
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(" *** : MoveDBToLiveLocation " & mstrError)
            Return False
        End Try
    End Function

    Public Function CreateNewDatabase() As Boolean
        Try

            ' Drops any reference to the shared connection; the schema is built on a separate
            ' connection that uses StrConnNew.
            mobjConn = Nothing
            ' The statements run one at a time with no transaction and no IF NOT EXISTS, so the
            ' target must be empty. If any statement fails, the ones before it stay in place, the
            ' rest are skipped and the method returns False.
            Using objConn As New SQLiteConnection(Me.StrConnNew)
                objConn.Open()
                Dim objCreate As SQLiteCommand = objConn.CreateCommand

                ' Filename is the primary key, so each file is recorded once; Lines defaults to 0.
                objCreate.CommandText = "CREATE TABLE [FILES] ([Filename] varchar(20)  UNIQUE NOT NULL PRIMARY KEY,[Created] date  NOT NULL,[Modified] date  NOT NULL,[Lines] integer DEFAULT '0' NOT NULL)"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE CLASSES (ClassType VARCHAR(2)  NOT NULL,ClsNum vARCHAR(6)  NOT NULL,ClsName vARCHAR(35)  NOT NULL)"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE CUSTHIST (CUSTNUM varchar(6) NOT NULL , WHSE varchar(6) NOT NULL, CATNO varchar(6) NOT NULL, SCNO varchar(6) NOT NULL, PCNO varchar(6) NOT NULL, BRAND varchar(20), PHNO varchar(6) NOT NULL, ITEMNO varchar(6) NOT NULL, ITEM varchar(35) NOT NULL, SSU varchar(1) NOT NULL, UNIT varchar(1) NOT NULL, SELLABLE varchar(1) NOT NULL, YTDQTY INTEGER, TOTINV INTEGER, MINQTY INTEGER, MAXQTY INTEGER, AVGQTY INTEGER  )"
                objCreate.ExecuteNonQuery()

                ' Num is the key that the grid views match against an order's CustNum.
                objCreate.CommandText = "CREATE TABLE CUSTS (Num VARCHAR(6) PRIMARY KEY  NOT NULL  UNIQUE , Customer VARCHAR(35) NOT NULL , Address Varchar(30), City Varchar(30), State Varchar(2), Branch Varchar(6), Slsrep Varchar(6));"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE HOTLISTITEMS (ID varchar(6) NOT NULL, Whse varchar(6) NOT NULL, CatNo varchar(6) NULL, SCNO varchar(6) NULL, PCNO varchar(6) NULL, Brand varchar(15) NULL, PHNO varchar(6) NULL, ItemNo varchar(6) NOT NULL, Item varchar(35) NOT NULL )"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE HOTLISTS (ID varchar(6) NOT NULL , HotList varchar(50) NOT NULL)"
                objCreate.ExecuteNonQuery()

                ' ITEMS has no primary key. SOLinesGrid joins it on ItemNum and Whse, so duplicate
                ' rows for the same pair would repeat an order line in that view.
                objCreate.CommandText = "CREATE TABLE ITEMS (Whse varchar(6) NOT NULL , ItemNum varchar(6) NOT NULL , Item varchar(35) NOT NULL , UM1 varchar(3), UM2 varchar(3), UM3 varchar(3), UM4 varchar(3), U1SS varchar(1), U2SS varchar(1), U3SS varchar(1), U4SS varchar(1), QM1 varchar(5), QM2 varchar(5), QM3 varchar(5), QM4 varchar(5), UPC1 varchar(15), UPC2 varchar(15), UPC3 varchar(15), UPC4 varchar(15), RtlPak varchar(10), GuReturn varchar(1), SubItem varchar(6), QOH1 varchar(7), QOH2 varchar(7), QOH3 varchar(7), QOH4 varchar(7), Status varchar(1), StdSell varchar(1), SSUQOH varchar(9), CatNum varchar(2), SCNum varchar(5), PCNum varchar(5), Brand varchar(10), PHNum varchar(4))"
                objCreate.ExecuteNonQuery()

                ' Fields are stored as fixed-width text with zero-padded defaults (Qty '001',
                ' Price '00000'). The composite key allows each line number only once per order.
                objCreate.CommandText = "CREATE TABLE ORDERLINES (OrderID INTEGER NOT NULL , LineNum INTEGER NOT NULL , ItemNum Varchar(15) NOT NULL, Filler Varchar(7), Qty Varchar(3) NOT NULL  DEFAULT '001', Sign Varchar(1) NOT NULL  DEFAULT '+', Unit Varchar(1), Zeros Varchar(2) NOT NULL  DEFAULT '00', Price Varchar(5) NOT NULL  DEFAULT '00000', Blank Varchar(1), Price2 Varchar(5) NOT NULL  DEFAULT '00000', CR Varchar(1), PRIMARY KEY (OrderID, LineNum))"
                objCreate.ExecuteNonQuery()

                ' The composite key keeps one price row per customer and item; unit prices default
                ' to 0.00.
                objCreate.CommandText = "CREATE TABLE PRICE (CustNum VARCHAR(6) NOT NULL, ItemNum VARCHAR(6) NOT NULL , SSU NUMERIC default 0 not null, U1Price REAL default 0.00 not null, U2Price REAL default 0.00 not null, U3Price REAL default 0.00 not null, U4Price REAL default 0.00 not null, U1Retail REAL default 0.00 not null, primary key (CustNum, ItemNum) )"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE SCANS (UPC varchar(15) NOT NULL , ItemNum varchar(6) NOT NULL , Unit varchar(1) NOT NULL , EffDt varchar(8), Seqno varchar(3), Status varchar(1))"
                objCreate.ExecuteNonQuery()

                ' INTEGER PRIMARY KEY makes SettingsID an alias of the rowid, so SQLite assigns it
                ' when an insert omits it.
                objCreate.CommandText = "CREATE TABLE SETTINGS (SettingsID INTEGER PRIMARY KEY NOT NULL  UNIQUE , SettingsName VARCHAR NOT NULL , SettingsValue VARCHAR)"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE 'TOTALS' ('orderDate' DATETIME PRIMARY KEY  NOT NULL  UNIQUE , 'orderCount' INTEGER DEFAULT 0, 'orderTotal' FLOAT DEFAULT 0)"
                objCreate.ExecuteNonQuery()

                ' OrderID aliases the rowid and is assigned automatically when omitted. EntryDt
                ' defaults to CURRENT_DATE, which DeleteHistory compares against. status defaults
                ' to 1, so new orders appear in COGrid.
                objCreate.CommandText = "CREATE TABLE ORDERS (OrderID INTEGER PRIMARY KEY NOT NULL  UNIQUE , EntryDt DATETIME NOT NULL  DEFAULT CURRENT_DATE, EntryTm DATETIME NOT NULL  DEFAULT CURRENT_TIME, Whse VARCHAR(6) NOT NULL  DEFAULT '1', Slsrep VARCHAR(6) DEFAULT '0', CustNum Varchar(6) NOT NULL  DEFAULT '0', ShipTo Varchar(2), Message Varchar(23), CreateDt Varchar(6), Route Varchar(6), PONum Varchar(22), Source Varchar(1) NOT NULL  DEFAULT 'D', DefaultCR Varchar(1), ShipDate Varchar(6), status integer default 1, type integer default 0, 'total' DECIMAL default 0 not null)"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = "CREATE TABLE [Scanner] ([OrderID] inTEGER  NOT NULL,[LineNum] inTEGER  NOT NULL,[Created] TIMESTAMP DEFAULT CURRENT_TIMESTAMP NOT NULL,[Barcode] VARCHAR(20)  NOT NULL,[BarcodeType] VARCHAR(20)  NOT NULL,[ItemNum] varCHAR(6) DEFAULT '0' NOT NULL,[BarcodeNotes] VARCHAR(100) DEFAULT 'None' NOT NULL, [SOLine] inTEGER DEFAULT 0 NOT NULL)"
                objCreate.ExecuteNonQuery()

                objCreate.CommandText = " CREATE VIEW [COGrid] AS "
                ' Lists orders with status below 2. The left join keeps orders whose customer is
                ' missing and labels them 'Customer Not In File'. QtyCnt sums the text Qty column
                ' numerically, so '001' adds 1. An order with no lines gets LineCnt 0 and QtyCnt
                ' NULL.
                objCreate.CommandText += " select o.status as Selected, O.Slsrep as SR, O.CustNum as CustNum, ifnull(C.customer, 'Customer Not In File') as Customer"
                objCreate.CommandText += ", O.OrderID as OrderID, O.CreateDt as Created, O.Type as Type "
                ' Type codes 0 to 4 map to display names; any other value shows as 'Unknown Type'.
                objCreate.CommandText += ", case O.Type when 0 then 'Order' when 1 then 'Credit Request' when 2 then 'Label Batch' when 3 then 'Pre-book Order' when 4 then 'Retail Inventory' else 'Unknown Type' end as OrderType, "
                objCreate.CommandText += "( select count(*) from OrderLines L where L.orderID = O.orderid ) as LineCnt, "
                objCreate.CommandText += "( select sum(Qty) from OrderLines L where L.orderID = O.orderid ) as QtyCnt "
                objCreate.CommandText += " from orders O left join custs C on C.Num = O.custnum "
                objCreate.CommandText += " where O.status < 2 "

                objCreate.ExecuteNonQuery()

                objCreate.CommandText = " CREATE VIEW [SOLinesGrid] AS "
                ' Gives one row per order line, joined to the item in the order's warehouse
                ' (treated as '1' when NULL) and to that customer's price. Both joins are left
                ' joins, so lines with no item or no price row remain.
                objCreate.CommandText += " SELECT L.OrderID as OrderID, L.LineNum as LineNum, IFNULL(O.Whse,'1') as Whse, L.ItemNum as Item , L.Unit as Unit, L.Qty as Qty "
                ' Unit 0 stands for the item's standard selling unit, so the unit of measure comes
                ' from StdSell instead. A unit or StdSell outside 1 to 4 gives 'um'.
                objCreate.CommandText += " , case L.Unit when 0 then (case I.StdSell when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.UM4 else 'um' end) "
                objCreate.CommandText += " when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.um4 else 'um' end as UM "
                objCreate.CommandText += " , ifNull(I.Item, 'Item not in File') as ItemDesc, ifnull(I.RtlPak,'') as RtlPak, ifnull(P.U1Retail,0) as U1Retail "
                ' Converts the price stored for the item's standard unit into the line's unit,
                ' using the QM multipliers. Example: line Unit 1, StdSell 3, U3Price 12.00, QM2 2
                ' and QM3 3 gives 12.00 / (2*3) = 2.00. Line Unit 3, StdSell 1 and U1Price 0.50
                ' gives 0.50 * 2 * 3 = 3.00. A missing item falls to '0.00', while an item with no
                ' price row yields NULL.
                objCreate.CommandText += " , case L.Unit when 0 then (case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else '0.00' end)"
                objCreate.CommandText += " when 1 then (case I.StdSell when 1 then P.U1Price when 2 then (P.U2Price / I.QM2) when 3 then (P.U3Price / (I.QM2*I.QM3)) when 4 then (P.U4Price / (I.QM2*I.QM3*I.QM4)) else '0.00' end)"
                objCreate.CommandText += " when 2 then (case I.StdSell when 1 then (P.U1Price * I.QM2) when 2 then P.U2Price when 3 then (P.U3Price / I.QM3) when 4 then (P.U4Price / (I.QM3*I.QM4)) else '0.00' end)"
                objCreate.CommandText += " when 3 then (case I.StdSell when 1 then (P.U1Price * I.QM2 * I.QM3) when 2 then (P.U2Price * I.QM3) when 3 then P.U3Price when 4 then (P.U4Price / I.QM4) else '0.00' end)"
                objCreate.CommandText += " when 4 then (case I.StdSell when 1 then (P.U1Price * I.QM2 * I.QM3 * I.QM4) when 2 then (P.U2Price * I.QM3 * I.QM4) when 3 then (P.U3Price * I.QM4) when 4 then P.U4Price else '0.00' end) end as Price"
                ' An empty line CR falls back to the order's DefaultCR. A NULL CR does not match
                ' '' and stays NULL.
                objCreate.CommandText += " , case L.CR when '' then O.DefaultCR else L.CR end as CR, L.Price2 as Override, 0.11 as Extended"
                objCreate.CommandText += " FROM Orderlines L JOIN Orders O on (O.OrderID = L.OrderID) "
                objCreate.CommandText += " LEFT JOIN Items I on (I.ItemNum = L.ItemNum and I.Whse = IFNULL(O.Whse,'1') ) "
                objCreate.CommandText += " LEFT JOIN PRICE P on (P.CustNum = O.CustNum and P.ItemNum = I.ItemNum) "
                ' Highest line numbers come first.
                objCreate.CommandText += " Order by LineNum Desc "

                objCreate.ExecuteNonQuery()


                objCreate.CommandText = " CREATE VIEW [HOGrid] AS "
                ' Lists status 2 orders, the same status that DeleteHistory prunes after 14 days.
                ' Unlike COGrid, the inner join drops orders whose customer is not in CUSTS.
                objCreate.CommandText += " select O.Slsrep as SR, O.CustNum as CustNum, C.customer as Customer"
                objCreate.CommandText += ", O.OrderID as OrderID, O.CreateDt as Created, O.Type as Type, "
                objCreate.CommandText += "( select count(*) from OrderLines L where L.orderID = O.orderid ) as LineCnt, "
                objCreate.CommandText += "( select sum(Qty) from OrderLines L where L.orderID = O.orderid ) as QtyCnt "
                objCreate.CommandText += " from orders O join custs C on C.Num = O.custnum "
                objCreate.CommandText += " where O.status = 2 "

                objCreate.ExecuteNonQuery()


                objCreate.CommandText = " CREATE VIEW [TOGrid] AS "
                ' Uses the same columns as HOGrid but for status 3 orders, and also omits orders
                ' that have no matching customer.
                objCreate.CommandText += " select O.Slsrep as SR, O.CustNum as CustNum, C.customer as Customer"
                objCreate.CommandText += ", O.OrderID as OrderID, O.CreateDt as Created, O.Type as Type, "
                objCreate.CommandText += "( select count(*) from OrderLines L where L.orderID = O.orderid ) as LineCnt, "
                objCreate.CommandText += "( select sum(Qty) from OrderLines L where L.orderID = O.orderid ) as QtyCnt "
                objCreate.CommandText += " from orders O join custs C on C.Num = O.custnum "
                objCreate.CommandText += " where O.status = 3 "

                objCreate.ExecuteNonQuery()


                ' Stores page and label geometry for each sheet. SheetID autoincrements. Name is
                ' UNIQUE but nullable, and SQLite treats NULLs as distinct, so several unnamed
                ' sheets can coexist.
                objCreate.CommandText = "CREATE TABLE [Sheets] ([SheetID] INTEGER  PRIMARY KEY AUTOINCREMENT NOT NULL,"
                objCreate.CommandText += " [Name] VARCHAR(20)  UNIQUE NULL,[Description] varCHAR(100) Not NULL,"
                objCreate.CommandText += " [PgH] FLOAT  NOT NULL,[PgW] FLOAT  NOT NULL,[PgRows] INTEGER  NOT NULL,"
                objCreate.CommandText += " [PgCols] FLOAT  NOT NULL,[RowSpace] FLOAT DEFAULT '0' NOT NULL,[ColSpace] fLOAT DEFAULT '0' NOT NULL,"
                objCreate.CommandText += " [LabH] FLOAT DEFAULT '1' NOT NULL,[LabW] fLOAT DEFAULT '2' NOT NULL,"
                objCreate.CommandText += " [MarTop] FLOAT DEFAULT '0.1' NOT NULL,[MarBot] fLOAT DEFAULT '0.1' NOT NULL,"
                objCreate.CommandText += " [MarLeft] fLOAT DEFAULT '0.1' NOT NULL,[MarRight] fLOAT DEFAULT '0.1' NOT NULL,"
                objCreate.CommandText += " [PrintLabMar] BOOLEAN DEFAULT 'False' NOT NULL,[PrintPageMar] bOOLEAN DEFAULT 'False' NOT NULL) "

                objCreate.ExecuteNonQuery()


                ' Both indexes lead with OrderID, so queries that filter by order, such as the
                ' view subqueries that count or sum an order's lines, can use them.
                objCreate.CommandText = "CREATE INDEX [IDX_ORDERLINES_OrderID_ItemNum_Unit] ON [ORDERLINES] ( "
                objCreate.CommandText += " [OrderID]  DESC, "
                objCreate.CommandText += " [ItemNum]  ASC, "
                objCreate.CommandText += " [Unit]  ASC ) "

                objCreate.ExecuteNonQuery()


                ' Matches SOLinesGrid's ordering of an order's lines by LineNum descending.
                objCreate.CommandText = "CREATE INDEX [IDX_ORDERLINES_OrderID_LineNum] ON [ORDERLINES] ( "
                objCreate.CommandText += " [OrderID]  DESC, "
                objCreate.CommandText += " [LineNum]  DESC ) "
                objCreate.ExecuteNonQuery()

                objCreate.Dispose()

            End Using


            Return True

        Catch ex As Exception
            mstrError = "*** : CreateNewDatabase :" & ex.Message
            AddToLog(mstrError)
            Return False
        End Try
    End Function

End Class
