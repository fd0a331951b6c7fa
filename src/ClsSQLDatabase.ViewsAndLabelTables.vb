' Manages SQLite schema objects for the database class: it rebuilds two ORDERLINES indexes, drops
' and recreates four grid views, and drops, creates or seeds the three label tables. Each public
' method opens its own connection from StrConn and returns a Boolean. On failure it stores the
' message in mstrError and passes it to AddToLog. The drop methods swallow per-statement errors so
' that a missing object does not stop the others. CREATE VIEW has no IF NOT EXISTS, so DropViews
' must run before the Create*GridView methods when the views already exist.
' InitLabelSheetsAndVersions uses the result of DoesTableExist to choose between creating the
' tables and seeding them, seeding only, or doing nothing.
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports C1.C1Zip
Imports PdfSharp
Partial Public Class ClsSQLDatabase

    ''' <summary>
    ''' Drops and recreates both order-line indexes in sequence on one command. A failed drop is
    ''' only logged, but a failed create goes to the outer Catch. That returns False and skips any
    ''' index not yet handled, so if the first create fails the second index is neither dropped nor
    ''' rebuilt.
    ''' </summary>
    Public Function CreateOrderLineIndexes() As Boolean
        '--- Our indexes for line retrieval
        '--- Drop two index if exist
        '--- Create two new indexes
        '---

        Dim sqlcmd As New SQLiteCommand
        Try

            Using sqlConn As New SQLiteConnection(StrConn)
                sqlConn.Open()
                '===============================================
                sqlcmd = sqlConn.CreateCommand
                ' DROP INDEX without IF EXISTS throws when the index is absent, for example on a
                ' new database, so this inner Try logs the message with a *** prefix and carries
                ' on to the create.
                Try
                    sqlcmd.CommandText = "DROP INDEX [IDX_ORDERLINES_OrderID_ItemNum_Unit] "
                    sqlcmd.ExecuteNonQuery()
                    AddToLog("Dropped Index: 'IDX_ORDERLINES_OrderID_ItemNum_Unit'")
                Catch ex As Exception
                    AddToLog("***Index: 'IDX_ORDERLINES_OrderID_ItemNum_Unit' " & ex.Message)
                End Try
                ''---

                sqlcmd.CommandText = "CREATE INDEX [IDX_ORDERLINES_OrderID_ItemNum_Unit] ON [ORDERLINES] ( "
                ' The index key is OrderID descending, then ItemNum and Unit ascending, so queries
                ' filtering on order, item and unit together can use it.
                sqlcmd.CommandText += " [OrderID]  DESC, "
                sqlcmd.CommandText += " [ItemNum]  ASC, "
                sqlcmd.CommandText += " [Unit]  ASC ) "

                ' This create has no local Try, so an error here (for example, the index still
                ' exists because the drop failed for another reason) aborts the whole method.
                sqlcmd.ExecuteNonQuery()
                AddToLog("Created Index: 'IDX_ORDERLINES_OrderID_ItemNum_Unit'")
                ''---
                '===============================================
                Try
                    sqlcmd.CommandText = "DROP INDEX [IDX_ORDERLINES_OrderID_LineNum] "
                    sqlcmd.ExecuteNonQuery()
                    AddToLog("Dropped Index: 'IDX_ORDERLINES_OrderID_LineNum'")
                Catch ex As Exception
                    AddToLog("***Index: 'IDX_ORDERLINES_OrderID_LineNum' " & ex.Message)
                End Try

                ''---
                sqlcmd.CommandText = "CREATE INDEX [IDX_ORDERLINES_OrderID_LineNum] ON [ORDERLINES] ( "
                ' The second index orders each order's lines by LineNum descending, matching the
                ' descending LineNum sort used by the SOLinesGrid view.
                sqlcmd.CommandText += " [OrderID]  DESC, "
                sqlcmd.CommandText += " [LineNum]  DESC ) "

                sqlcmd.ExecuteNonQuery()
                AddToLog("Created Index: 'IDX_ORDERLINES_OrderID_LineNum'")
                ''---
            End Using
            '===============================================
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        Finally
            ' Runs on both the True and False paths; the connection itself is closed by the Using
            ' block.
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Drops the views needed for the grids
    ''' </summary>
    Public Function DropViews() As Boolean
        ' The result is set by assigning to DropViews rather than with Return, so both outcomes
        ' pass through the cleanup after the transaction block.
        Dim strSql As String
        Dim rows As Integer
        Dim trans As SQLiteTransaction
        Using sqlConn As New SQLiteConnection(StrConn)
            sqlConn.Open()
            '===============================================
            Dim sqlcmd As SQLiteCommand = sqlConn.CreateCommand()
            ' All four drops share one transaction, so the dropped views only become permanent at
            ' Commit.
            trans = sqlConn.BeginTransaction()
            rows = 0
            Using myTrans As SQLiteTransaction = trans
                Try
                    ' Each DROP VIEW has its own Try with an empty Catch, so a view that does not
                    ' exist is silently skipped and the remaining drops still run.
                    Try
                        '---
                        strSql = "DROP View COGrid "
                        sqlcmd.CommandText = strSql
                        ' The return values of all four drops are summed into rows, and only a
                        ' negative total reaches the Throw before Commit.
                        rows += sqlcmd.ExecuteNonQuery
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    '===============================================
                    Try
                        '---
                        strSql = "DROP View SOLinesGrid "
                        sqlcmd.CommandText = strSql
                        rows += sqlcmd.ExecuteNonQuery
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    Try
                        '---
                        strSql = "DROP View HOGrid "
                        sqlcmd.CommandText = strSql
                        rows += sqlcmd.ExecuteNonQuery
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    Try
                        '---
                        strSql = "DROP View TOGrid "
                        sqlcmd.CommandText = strSql
                        rows += sqlcmd.ExecuteNonQuery
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    If rows < 0 Then Throw New Exception("Failed to drop views!")
                    ' Commit runs even when some or all drops failed, because those errors never
                    ' reach the outer Catch; True therefore does not prove every view existed.
                    trans.Commit()
                    '===============================================
                    DropViews = True
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(mstrError)
                    ' Rollback happens only when the rows check or Commit throws, and then
                    ' DropViews returns False.
                    trans.Rollback()
                    DropViews = False
                End Try
            End Using
            trans.Dispose()
            sqlcmd.Dispose()
        End Using
    End Function

    ''' <summary>
    ''' Builds COGrid, one row per order with status below 2. Custs is left-joined, so an order
    ''' whose CustNum has no customer still appears, labelled 'Customer Not In File'. LineCnt and
    ''' QtyCnt come from correlated subqueries on OrderLines. For example, lines with Qty 2, 5 and 1
    ''' give LineCnt 3 and QtyCnt 8. An order with no lines gives LineCnt 0 and a NULL QtyCnt,
    ''' because SUM over no rows is NULL in SQLite.
    ''' </summary>
    Public Function CreateCOGridView() As Boolean
        Dim sqlcmd As New SQLiteCommand
        Dim rows As Integer = -1
        Try
            Using sqlConn As New SQLiteConnection(StrConn)
                sqlConn.Open()
                '===============================================
                sqlcmd = sqlConn.CreateCommand
                sqlcmd.CommandText = " CREATE VIEW [COGrid] AS "
                ' The raw order status is exposed under the column name Selected.
                sqlcmd.CommandText += " select o.status as Selected, O.Slsrep as SR, O.CustNum as CustNum, ifnull(C.customer, 'Customer Not In File') as Customer"
                sqlcmd.CommandText += ", O.OrderID as OrderID, O.CreateDt as Created, O.Type as Type "
                ' Type codes 0 to 4 map to display names; any other code, including NULL, shows
                ' 'Unknown Type'.
                sqlcmd.CommandText += ", case O.Type when 0 then 'Order' when 1 then 'Credit Request' when 2 then 'Label Batch' when 3 then 'Pre-book Order' when 4 then 'Retail Inventory' else 'Unknown Type' end as OrderType, "
                sqlcmd.CommandText += "( select count(*) from OrderLines L where L.orderID = O.orderid ) as LineCnt, "
                sqlcmd.CommandText += "( select sum(Qty) from OrderLines L where L.orderID = O.orderid ) as QtyCnt "
                sqlcmd.CommandText += " from orders O left join custs C on C.Num = O.custnum "
                sqlcmd.CommandText += " where O.status < 2 "
                ' Fails with an exception if COGrid already exists, which makes the method return
                ' False.
                rows = sqlcmd.ExecuteNonQuery
            End Using

            ' rows starts at -1, and a negative result from ExecuteNonQuery is treated as failure.
            If rows < 0 Then
                Throw New Exception("Failed to create view.")
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds SOLinesGrid, one row per order line with its unit name and a price converted to the
    ''' line's unit. L.Unit 0 means the item's standard selling unit (StdSell), and 1 to 4 name UM1
    ''' to UM4 directly. The price starts from the customer's price for the StdSell unit and is
    ''' multiplied or divided by the item's conversion factors QM2 to QM4 to reach the line unit.
    ''' </summary>
    Public Function CreateSOLinesGridView() As Boolean
        Dim sqlcmd As New SQLiteCommand
        Dim rows As Integer = -1
        Try
            Using sqlConn As New SQLiteConnection(StrConn)
                sqlConn.Open()
                '===============================================
                sqlcmd = sqlConn.CreateCommand
                sqlcmd.CommandText = " CREATE VIEW [SOLinesGrid] AS "
                sqlcmd.CommandText += " SELECT L.OrderID as OrderID, L.LineNum as LineNum, IFNULL(O.Whse,'1') as Whse, L.ItemNum as Item , L.Unit as Unit, L.Qty as Qty "
                ' For the UM column, Unit 0 picks UM1 to UM4 by StdSell, and a StdSell or Unit
                ' outside 1 to 4 yields the literal 'um'.
                sqlcmd.CommandText += " , case L.Unit when 0 then (case I.StdSell when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.UM4 else 'um' end) "
                sqlcmd.CommandText += " when 1 then I.UM1 when 2 then I.UM2 when 3 then I.UM3 when 4 then I.um4 else 'um' end as UM "
                sqlcmd.CommandText += " , ifNull(I.Item, 'Item not in File') as ItemDesc, ifnull(I.RtlPak,'') as RtlPak, ifnull(P.U1Retail,0) as U1Retail "
                sqlcmd.CommandText += " , case L.Unit when 0 then (case I.StdSell when 1 then P.U1Price when 2 then P.U2Price when 3 then P.U3Price when 4 then P.U4Price else '0.00' end)"
                ' Moving to a smaller unit divides by the factors between the two units. For
                ' example, Unit 1 with StdSell 3, U3Price 24, QM2 2 and QM3 6 gives 24 / (2*6) =
                ' 2.
                sqlcmd.CommandText += " when 1 then (case I.StdSell when 1 then P.U1Price when 2 then (P.U2Price / I.QM2) when 3 then (P.U3Price / (I.QM2*I.QM3)) when 4 then (P.U4Price / (I.QM2*I.QM3*I.QM4)) else '0.00' end)"
                sqlcmd.CommandText += " when 2 then (case I.StdSell when 1 then (P.U1Price * I.QM2) when 2 then P.U2Price when 3 then (P.U3Price / I.QM3) when 4 then (P.U4Price / (I.QM3*I.QM4)) else '0.00' end)"
                ' Moving to a larger unit multiplies instead. For example, Unit 3 with StdSell 1,
                ' U1Price 2, QM2 2 and QM3 6 gives 2*2*6 = 24. A StdSell outside 1 to 4 gives the
                ' string '0.00', and an L.Unit outside 0 to 4 has no outer ELSE, so Price is NULL.
                sqlcmd.CommandText += " when 3 then (case I.StdSell when 1 then (P.U1Price * I.QM2 * I.QM3) when 2 then (P.U2Price * I.QM3) when 3 then P.U3Price when 4 then (P.U4Price / I.QM4) else '0.00' end)"
                sqlcmd.CommandText += " when 4 then (case I.StdSell when 1 then (P.U1Price * I.QM2 * I.QM3 * I.QM4) when 2 then (P.U2Price * I.QM3 * I.QM4) when 3 then (P.U3Price * I.QM4) when 4 then P.U4Price else '0.00' end) end as Price"
                ' CR falls back to the order's DefaultCR only when the line's CR is an empty
                ' string; a NULL CR does not equal '' and stays NULL. Override is taken from
                ' Price2, and Extended is the constant 0.11 on every row.
                sqlcmd.CommandText += " , case L.CR when '' then O.DefaultCR else L.CR end as CR, L.Price2 as Override, 0.11 as Extended"
                ' The inner join to Orders drops lines whose order row is missing. Items are
                ' matched on item number and on the order's warehouse, with '1' used when Whse is
                ' NULL.
                sqlcmd.CommandText += " FROM Orderlines L JOIN Orders O on (O.OrderID = L.OrderID) "
                sqlcmd.CommandText += " LEFT JOIN Items I on (I.ItemNum = L.ItemNum and I.Whse = IFNULL(O.Whse,'1') ) "
                ' Prices are matched on the order's customer and the joined item, so a line with
                ' no matching item also gets no price. The NULLs that result are replaced only for
                ' ItemDesc, RtlPak and U1Retail.
                sqlcmd.CommandText += " LEFT JOIN PRICE P on (P.CustNum = O.CustNum and P.ItemNum = I.ItemNum) "
                ' The ORDER BY is stored in the view, so plain selects from SOLinesGrid return the
                ' newest line numbers first.
                sqlcmd.CommandText += " Order by LineNum Desc "
                rows = (sqlcmd.ExecuteNonQuery)
                '===============================================
            End Using
            If rows < 0 Then
                Throw New Exception("Failed to create view.")
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds HOGrid with the same counts as COGrid but only for status 2 orders. It uses an inner
    ''' join to Custs, so orders without a matching customer are left out. It has no Selected or
    ''' OrderType columns.
    ''' </summary>
    Public Function CreateHOGridView() As Boolean
        Dim sqlcmd As New SQLiteCommand
        Dim rows As Integer = -1
        Try
            Using sqlConn As New SQLiteConnection(StrConn)
                sqlConn.Open()
                '===============================================
                sqlcmd = sqlConn.CreateCommand
                sqlcmd.CommandText = " CREATE VIEW [HOGrid] AS "
                sqlcmd.CommandText += " select O.Slsrep as SR, O.CustNum as CustNum, C.customer as Customer"
                sqlcmd.CommandText += ", O.OrderID as OrderID, O.CreateDt as Created, O.Type as Type, "
                sqlcmd.CommandText += "( select count(*) from OrderLines L where L.orderID = O.orderid ) as LineCnt, "
                sqlcmd.CommandText += "( select sum(Qty) from OrderLines L where L.orderID = O.orderid ) as QtyCnt "
                sqlcmd.CommandText += " from orders O join custs C on C.Num = O.custnum "
                ' Status 2 is the only value this view shows; COGrid takes values below 2 and
                ' TOGrid takes 3.
                sqlcmd.CommandText += " where O.status = 2 "
                rows = sqlcmd.ExecuteNonQuery
                '===============================================
            End Using
            If rows < 0 Then
                Throw New Exception("Failed to create view.")
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds TOGrid, identical to HOGrid except that it selects status 3 orders, again leaving out
    ''' orders whose customer is missing from Custs.
    ''' </summary>
    Public Function CreateTOGridView() As Boolean
        Dim sqlcmd As New SQLiteCommand
        Dim rows As Integer = -1
        Try
            Using sqlConn As New SQLiteConnection(StrConn)
                sqlConn.Open()
                '===============================================
                sqlcmd = sqlConn.CreateCommand
                sqlcmd.CommandText = " CREATE VIEW [TOGrid] AS "
                sqlcmd.CommandText += " select O.Slsrep as SR, O.CustNum as CustNum, C.customer as Customer"
                sqlcmd.CommandText += ", O.OrderID as OrderID, O.CreateDt as Created, O.Type as Type, "
                sqlcmd.CommandText += "( select count(*) from OrderLines L where L.orderID = O.orderid ) as LineCnt, "
                sqlcmd.CommandText += "( select sum(Qty) from OrderLines L where L.orderID = O.orderid ) as QtyCnt "
                sqlcmd.CommandText += " from orders O join custs C on C.Num = O.custnum "
                sqlcmd.CommandText += " where O.status = 3 "
                rows = sqlcmd.ExecuteNonQuery
                '===============================================
            End Using
            If rows < 0 Then
                Throw New Exception("Failed to create view.")
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            AddToLog(mstrError)
            Return False
        Finally
            sqlcmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Drops LabelVersionData, LabelVersions and LabelSheets in that order, in one transaction.
    ''' Each drop swallows its own error, so a missing table is skipped and Commit still runs;
    ''' unlike DropViews there is no return-value check before committing.
    ''' </summary>
    Public Function DropLabelSheetsAndVersions() As Boolean
        Dim strSql As String
        Dim trans As SQLiteTransaction

        Using sqlConn As New SQLiteConnection(StrConn)
            sqlConn.Open()
            '===============================================
            Dim sqlcmd As SQLiteCommand = sqlConn.CreateCommand()
            ' The transaction makes the three drops permanent together at Commit; Rollback is
            ' reached only if Commit itself throws.
            trans = sqlConn.BeginTransaction()
            Using myTrans As SQLiteTransaction = trans
                Try
                    Try
                        '---
                        strSql = "DROP Table LabelVersionData "
                        sqlcmd.CommandText = strSql
                        sqlcmd.ExecuteNonQuery()
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    Try
                        '---
                        strSql = "DROP Table LabelVersions "
                        sqlcmd.CommandText = strSql
                        sqlcmd.ExecuteNonQuery()
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    Try
                        '---
                        strSql = "DROP Table LabelSheets "
                        sqlcmd.CommandText = strSql
                        sqlcmd.ExecuteNonQuery()
                        '---
                    Catch ex As Exception
                        '---
                    End Try
                    '===============================================
                    trans.Commit()
                    '===============================================
                    DropLabelSheetsAndVersions = True
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(mstrError)
                    trans.Rollback()
                    DropLabelSheetsAndVersions = False
                End Try
            End Using
            trans.Dispose()
            sqlcmd.Dispose()

        End Using

    End Function

    ''' <summary>
    ''' Handles the DoesTableExist result for LabelSheets in three ways: -1 leads to creating all
    ''' three tables and then seeding defaults, 0 leads to seeding defaults only, and any other
    ''' value returns True without changes. Each failing step throws so that the single Catch
    ''' reports it.
    ''' </summary>
    Public Function InitLabelSheetsAndVersions() As Boolean
        '---
        Try
            Dim intRows As Integer = DoesTableExist("LabelSheets")
            If intRows = -1 Then
                ' CreateLabelSheetsAndVersions logs its own error first, so a creation failure is
                ' logged twice, the second time with this method's prefix.
                If CreateLabelSheetsAndVersions() = False Then
                    Throw New Exception("Could not create label sheets and versions.")
                End If
                ' Defaults are added only after the tables are created, because seeding writes
                ' into all three tables.
                If AddDefaultLabelSheetsAndVersions() = False Then
                    Throw New Exception("Could not add defaults.")
                End If
                Return True
            ElseIf intRows = 0 Then
                'add the defaults
                If AddDefaultLabelSheetsAndVersions() = False Then
                    Throw New Exception("Could not add defaults.")
                End If
                Return True
            Else
                Return True
            End If

        Catch ex As Exception
            ' The method name is prefixed so the log shows which step of initialisation failed.
            mstrError = "*** : InitLabelSheetsAndVersions :" & ex.Message
            AddToLog(mstrError)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates the three label tables in one transaction, so any failure, such as a table that
    ''' already exists, rolls back all of them and returns False. SQLite applies CREATE TABLE
    ''' transactionally, so no partial set of tables is left behind.
    ''' </summary>
    Private Function CreateLabelSheetsAndVersions() As Boolean
        '---
        Dim strSQL As String
        Dim trans As SQLiteTransaction

        Using sqlConn As New SQLiteConnection(StrConn)
            sqlConn.Open()
            '===============================================
            Dim sqlcmd As SQLiteCommand = sqlConn.CreateCommand()
            trans = sqlConn.BeginTransaction()
            Using myTrans As SQLiteTransaction = trans
                Try
                    ' Each sheet has an autoincrement SheetID and a unique Name, so inserting a
                    ' duplicate name fails. If not given, page size defaults to 11 by 8.5 inches
                    ' with 0.25 inch margins, and the layout defaults to 3 rows by 10 columns of 1
                    ' by 2 inch labels.
                    strSQL = "CREATE TABLE LabelSheets ([SheetID] INTEGER  NOT NULL PRIMARY KEY AUTOINCREMENT, Name VARCHAR(35) NOT NULL UNIQUE, Description vARCHAR(40) NOT NULL, PHInches NUMERIC default 11.00 not null, PWInches NUMERIC default 8.50 not null "
                    strSQL += ", PMTopInches NUMERIC default 0.25, PMBotInches NUMERIC default 0.25, PMLeftInches NUMERIC default 0.25, PMRightInches NUMERIC default 0.25 "
                    strSQL += ", PageRows Integer default 3 not null, PageColumns Integer default 10 not null, LabHInches NUMERIC default 1.00 not null, LabWInches NUMERIC default 2.00 not null "
                    strSQL += ", RowSpacing NUMERIC default 0.00, ColSpacing NUMERIC default 0.00 "
                    strSQL += ", ShowPageMargin BOOL default 0, ShowLabelMargins Bool default 0 "
                    strSQL += " )"

                    sqlcmd.CommandText = strSQL : sqlcmd.ExecuteNonQuery()
                    '-----
                    strSQL = "CREATE TABLE LabelVersions ([VersionID] INTEGER  NOT NULL PRIMARY KEY AUTOINCREMENT, [SheetID] INTEGER  NOT NULL, Type Varchar(3) Not Null, Name VARCHAR(25) NOT NULL "
                    strSQL += " )"
                    sqlcmd.CommandText = strSQL : sqlcmd.ExecuteNonQuery()
                    '-----
                    strSQL = "CREATE TABLE LabelVersionData ([VersionID] INTEGER  NOT NULL,[Field] VarChar(50)  NOT NULL,[Loc] INTEGER DEFAULT '1' NOT NULL,[XPos] INTEGER DEFAULT '1' NOT NULL,[YPos] INTEGER DEFAULT '1' NOT NULL,[Font] VarChar(20) DEFAULT 'Arial' NOT NULL,[FontSize] INTEGER DEFAULT '10' NOT NULL,[FontColor] VarChar(15) DEFAULT 'Black' NOT NULL,[Width] INTEGER DEFAULT '20' NOT NULL,[Height] INTEGER DEFAULT '12' NOT NULL,[Bold] VARCHAR(1) DEFAULT 'N' NOT NULL,[Align] VARCHAR(1) DEFAULT 'L' NOT NULL "
                    strSQL += " )"
                    sqlcmd.CommandText = strSQL : sqlcmd.ExecuteNonQuery()

                    ' All three CREATE statements must succeed before Commit; the first error
                    ' jumps straight to the Rollback.
                    trans.Commit()
                    CreateLabelSheetsAndVersions = True
                Catch ex As Exception
                    mstrError = ex.Message
                    AddToLog(mstrError)
                    trans.Rollback()
                    CreateLabelSheetsAndVersions = False
                End Try
            End Using
            trans.Dispose()
            sqlcmd.Dispose()

        End Using
    End Function

    ''' <summary>
    ''' Seeds the standard sheets. Each Load call on the shared object decides whether its sheet is
    ''' added; one that returns False skips that sheet and its versions without error. The results
    ''' of the Add calls are not checked, so True only means no exception was thrown.
    ''' </summary>
    Private Function AddDefaultLabelSheetsAndVersions() As Boolean
        '---
        Try
            ' One ClsSELTAVOLabelSheet is reused. Each Load call refills it before its sheet is
            ' written. The sheet row is added before its versions, which read cls.IntSheetID and
            ' cls.SngLabWidthPixels from it.
            Dim cls As New ClsSELTAVOLabelSheet

            '------- 3 Across Letter Labels        
            If cls.LoadLetterAvery5160 = True Then
                ' The sheet must be inserted first so that IntSheetID holds the new sheet's ID
                ' before the version rows reference it.
                AddDefaultLabelSheet(cls)
                AddRSLAvery5160(cls.IntSheetID, cls.SngLabWidthPixels)
                AddAvery5160UPCAv1(cls.IntSheetID, cls.SngLabWidthPixels)
            End If

            '------- 1 Wide 1-1/2 Inches Tall Labels
            If cls.LoadCALRODOR1UP1by2 = True Then
                AddDefaultLabelSheet(cls)
                AddRSL1UP1by2(cls.IntSheetID, cls.SngLabWidthPixels)
            End If

            '------- 1 Wide 1-1/8 Inches Tall Labels
            If cls.LoadCALRODOR1UP118by178 = True Then
                AddDefaultLabelSheet(cls)
                AddRSL1UP118by178(cls.IntSheetID, cls.SngLabWidthPixels)
            End If

            '------- 1 Wide 2inches Tall Labels
            If cls.LoadCALRODOR1UP2by1pt125 = True Then
                AddDefaultLabelSheet(cls)
                AddRSL1UP2by1pt125(cls.IntSheetID, cls.SngLabWidthPixels)
            End If

            '------- 4x13 Sheet  
            If cls.LoadCALRODOR4x13Sheet = True Then
                AddDefaultLabelSheet(cls)
                ' The 4x13 sheet receives eight versions, numbered 1 to 5 and 7 to 9; version 6 is
                ' attached to the 4x10 sheet below.
                AddRSLVersion1(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion2(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion3(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion4(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion5(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion7(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion8(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLVersion9(cls.IntSheetID, cls.SngLabWidthPixels)
            End If
            '------- 4x10 Sheet No  Details, tags only with line qty
            If cls.LoadCALRODOR4x10Sheet = True Then
                AddDefaultLabelSheet(cls)
                AddRSLVersion6(cls.IntSheetID, cls.SngLabWidthPixels)
            End If

            '------- 4x8 Sheet
            If cls.LoadCALRODOR4x8Sheet = True Then
                AddDefaultLabelSheet(cls)
                ' The 4x8 sheet gets four versions, and the red retail variant is repeated on the
                ' separate 4x8 "b" sheet that follows.
                AddRSLVersionA(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLRedRetail(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLWithLogo(cls.IntSheetID, cls.SngLabWidthPixels)
                AddRSLWithImage(cls.IntSheetID, cls.SngLabWidthPixels)
            End If
            '------- 4x8 Sheet variation B
            If cls.LoadCALRODOR4x8Sheetb = True Then
                AddDefaultLabelSheet(cls)
                AddRSLRedRetailb(cls.IntSheetID, cls.SngLabWidthPixels)
            End If

            ' Reached only when no call above threw, regardless of how many sheets were actually
            ' loaded.
            Return True
        Catch ex As Exception
            ' Unlike the other methods, this Catch neither sets mstrError nor logs; the caller
            ' sees only False and reports its own "Could not add defaults." message.
            Return False
        End Try
    End Function

End Class
