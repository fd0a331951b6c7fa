''' <summary>
''' Keeps an in-memory DataTable of order lines keyed by warehouse, item number and unit, with
''' methods to add, find and remove lines and to edit quantities and prices, each edit recomputing
''' the line's extended amount. The table is built on first use: InternalLoadItems creates an empty
''' schema with its key, and InternalLoadItemLines creates the same schema filled from an
''' order-lines object. Most lookup methods call LoadItems first when the table is empty. Unit
''' prices come from GetRegularPrice, which reads the main or the alternate price file according to
''' the flag set by StrCustSRNum, so lines priced before that property changes keep the earlier
''' file's prices. Extended is the quantity times the line's override price when that is nonzero,
''' otherwise times the price-file unit price, and SngTotalOrder sums it. Most failures are caught
''' and reported through StrError or a False or empty return rather than thrown.
''' </summary>
Public Class ClsDEPSelItems

    ''' <summary>
    ''' Last error text. Most methods overwrite it, but the Add overloads and AddNew append to it
    ''' with an "::Add-" prefix.
    ''' </summary>
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    Private mstrLog As String = ""
    ''' <summary>
    ''' Column names in schema order. Each position matches EnumDTColumns, and InternalLoadItems
    ''' creates the columns from these names.
    ''' </summary>
    Private mstrDTColumns As String = "Line,Whse,Item#,Unit,Qty,UM,Item,RtlPak,Price,UP,Extended,CR"
    Private mstrDTColumn() As String = mstrDTColumns.Split(",")
    ''' <summary>
    ''' Widths that run parallel to mstrDTColumn. Only the Whse (6) and Item# (6) entries are read,
    ''' to pad the parts of lookup keys.
    ''' </summary>
    Private mstrDTColumnLengths As String = "3,6,6,1,3,3,35,15,5,5,5,6"
    Private mstrDTColumnLength() As String = mstrDTColumnLengths.Split(",")
    Private mdtItems As DataTable
    ''' <summary>
    ''' Set only by StrCustSRNum; when True, GetRegularPrice reads the alternate price file.
    ''' </summary>
    Private mblnUseAltSRPriceFile As Boolean = False
    Private mstrCustSRNum As String = ""

    Private mstrCustNum As String = ""


    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property

    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(value As String)
            mstrMessage = value
        End Set
    End Property

    Public Property StrLog As String
        Get
            Return mstrLog
        End Get
        Set(value As String)
            mstrLog = value
        End Set
    End Property

    Sub ClearLog()
        Try
            mstrLog = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Counts instances in a shared setting; any exception here is ignored.
    ''' </summary>
    Sub New()
        Try
            ObjSettings.intSelItemsInstance += 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Drops the table, so a later DtItems read or LoadItems call starts a fresh empty one.
    ''' Exceptions, such as when no table exists, are swallowed.
    ''' </summary>
    Sub CleanUp()
        Try

            mdtItems.Clear()
            mdtItems.Dispose()
            mdtItems = Nothing

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Column positions that match mstrDTColumn. They are also used directly as DataRow and column
    ''' indexes, so their order must stay in step with mstrDTColumns; inteColCount (12) is the loop
    ''' bound when columns are built.
    ''' </summary>
    Private Enum EnumDTColumns
        inteColLine = 0
        inteColWhseCd = 1
        inteColItem = 2
        inteColUnit = 3
        inteColQty = 4
        'inteColPrice 8/31/2012- added price in the SelItem file so price of the item in different SRMatrix can be saved
        inteColUM = 5
        inteColItemDesc = 6
        inteColRtlPakDesc = 7
        inteColPrice = 8
        inteColUP = 9
        inteColExtended = 10
        inteColCR = 11
        inteColCount = 12
    End Enum
    Public Property StrCustSRNum As String
        Get
            Return mstrCustSRNum
        End Get
        Set(value As String)
            ' The flag is recomputed on every set. Pricing switches to the alternate file only in
            ' salesman mode and only when the number differs from the salesman's own. Example:
            ' with salesman "105", setting "220" selects the alternate file and setting "105"
            ' selects the main one.
            mblnUseAltSRPriceFile = False
            mstrCustSRNum = value
            If ObjSettings.BlnSalesmanMode = True Then
                If mstrCustSRNum <> ObjSettings.StrSlsmnNo Then
                    mblnUseAltSRPriceFile = True
                End If
            End If
        End Set
    End Property
    Public Property StrCustNum As String
        Get
            Return mstrCustNum
        End Get
        Set(value As String)
            mstrCustNum = value
        End Set
    End Property
    ''' <summary>
    ''' The first read creates the table and builds its schema and key through LoadItems. A table
    ''' assigned through the setter is used as it is, with whatever columns and key it carries.
    ''' </summary>
    Public Property DtItems As DataTable
        Get
            If mdtItems Is Nothing Then
                mdtItems = New DataTable
                LoadItems()
            End If

            Return mdtItems
        End Get
        Set(value As DataTable)
            mdtItems = value
        End Set
    End Property
    ''' <summary>
    ''' Counts rows in the current table without loading it; with no table, the exception is caught
    ''' and 0 is returned.
    ''' </summary>
    Public ReadOnly Property IntCount As Integer
        Get
            Try
                Return mdtItems.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Builds the empty schema only while the table has no rows. A table that already has rows is
    ''' left untouched, so this never reloads data. Returns False, with StrError set, when the
    ''' columns or key can't be applied.
    ''' </summary>
    Public Function LoadItems() As Boolean
        Try
            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                If InternalLoadItems() = False Then
                    Throw New Exception(mstrError)
                End If
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' With pblnForceReload the current table is dropped so the lines are read again. Otherwise a
    ''' table that already has rows keeps them and pobjLines is ignored.
    ''' </summary>
    Public Function LoadItemLines(pobjLines As ClsDEPOrderLines, Optional ByVal pblnForceReload As Boolean = False) As Boolean
        Try
            If (pblnForceReload = True) Then
                If (mdtItems IsNot Nothing) Then
                    mdtItems = Nothing
                End If
            End If

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                If InternalLoadItemLines(pobjLines) = False Then
                    Throw New Exception(mstrError)
                End If
            End If

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' pintIndex is a zero-based row position. An index out of range is caught, StrError is set,
    ''' and an empty item is returned.
    ''' </summary>
    Public Function Item(pintIndex As Integer) As ClsDEPSelItem
        Try
            Dim lobjItem As New ClsDEPSelItem
            Dim ldr As DataRow

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ldr = mdtItems.Rows(pintIndex)
            lobjItem.Fill(ldr)

            Return lobjItem
        Catch ex As Exception
            mstrError = ex.Message
            Return New ClsDEPSelItem
        End Try
    End Function
    ''' <summary>
    ''' Looks up the row for the default warehouse, item and unit. When there is none, it returns an
    ''' item filled from a new row that is never added to the table. Exceptions return an empty item
    ''' without setting StrError.
    ''' </summary>
    Public Function FindItemUnit(pstrItemNum As String, pstrUnit As String) As ClsDEPSelItem
        Try
            Dim lobjItem As New ClsDEPSelItem
            Dim ldr As DataRow
            Dim rgColumns() As String

            lobjItem.StrCustNum = mstrCustNum
            lobjItem.StrCustSRNum = mstrCustSRNum
            'Finding the lcoation and Item Number Key  - SelItem File
            ReDim rgColumns(2)
            ' Key parts must match how rows were stored: the warehouse is padded right to the Whse
            ' width (6) and the item is padded left with zeros to the Item# width (6). Example:
            ' warehouse "01" and item "123" become "01    " and "000123".
            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            ' The unit is used exactly as passed, so "1" and "01" are different keys in this
            ' string column.
            rgColumns(2) = pstrUnit

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ldr = mdtItems.Rows.Find(rgColumns)
            If ldr Is Nothing Then
                ' NewRow only creates a row with the table's schema; it is not part of Rows until
                ' Rows.Add, so the table itself is unchanged.
                ldr = mdtItems.NewRow
                ldr(EnumDTColumns.inteColWhseCd) = rgColumns(0)
                ' Val drops leading zeros, so "000123" is stored as 123 in this placeholder row.
                ldr(EnumDTColumns.inteColItem) = Val(rgColumns(1))
                ldr(EnumDTColumns.inteColItemDesc) = "New Item Not in Item File"
                lobjItem.FillNew(ldr)
            Else
                lobjItem.Fill(ldr)
            End If

            Return lobjItem
        Catch ex As Exception
            Return New ClsDEPSelItem
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row for the default warehouse, item and unit. A miss is swallowed by the inner
    ''' Try, so the method returns True whether or not a row was removed; False comes only when an
    ''' outer step fails.
    ''' </summary>
    Public Function RemoveItemUnit(pstrItemNum As String, pstrUnit As String) As Boolean
        Try
            Dim ldr As DataRow
            Dim rgColumns() As String
            Dim strTemp As String = pstrItemNum


            'Finding the lcoation and Item Number Key  - SelItem File
            ReDim rgColumns(2)
            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            ' Unlike the other lookups, the unit goes through Val here, so "01" is searched as
            ' "1".
            rgColumns(2) = Val(pstrUnit)

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            Try


                ldr = mdtItems.Rows.Find(rgColumns)
                If ldr Is Nothing Then
                    ' The second attempt keys the item without zero padding, so "000123" is
                    ' retried as "123", for rows whose item number was stored without padding.
                    rgColumns(1) = Val(strTemp)
                    ldr = mdtItems.Rows.Find(rgColumns)
                    ldr.Delete()
                End If
                ldr.Delete()
            Catch
            End Try
            ' AcceptChanges removes deleted rows from Rows, so counts, positional indexes and
            ' GetLastLineNumber no longer see them.
            mdtItems.AcceptChanges()


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Requires the table to exist already. Unlike the lookup methods it doesn't create or load the
    ''' table, and a missing table ends in the catch with an empty item returned.
    ''' </summary>
    Public Function Add(pobj As ClsDEPSelItem) As ClsDEPSelItem
        Try
            Dim lobjOutObject As New ClsDEPSelItem
            Dim ldr As DataRow
            lobjOutObject.StrCustNum = pobj.StrCustNum

            ldr = mdtItems.NewRow
            ' The line number continues from the last row's line.
            ldr(EnumDTColumns.inteColLine) = GetLastLineNumber()
            ldr(EnumDTColumns.inteColWhseCd) = pobj.StrWarehouseCode
            ldr(EnumDTColumns.inteColItem) = pobj.StrItemNum
            ldr(EnumDTColumns.inteColUnit) = pobj.StrUnit
            ' An empty quantity defaults to 1 and is written back to the caller's object as well.
            If pobj.StrQty = StrNull Then
                pobj.StrQty = 1
            End If
            ldr(EnumDTColumns.inteColQty) = pobj.StrQty
            ldr(EnumDTColumns.inteColUM) = GetUM(pobj.StrItemNum, Val(pobj.StrUM))
            ' Units 1 to 4 pick that measure from the item's data. Any other unit falls back to
            ' the item's standard selling unit, and to "0" when that is also outside 1 to 4.
            Select Case Val(pobj.StrUnit)
                Case 1
                    ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM1

                Case 2
                    ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM2
                Case 3
                    ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM3
                Case 4
                    ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM4
                Case Else

                    Select Case Val(pobj.ObjDEItem.StrStdSell)
                        Case 1
                            ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM1

                        Case 2
                            ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM2
                        Case 3
                            ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM3
                        Case 4
                            ldr(EnumDTColumns.inteColUM) = pobj.ObjDEItem.StrUM4
                        Case Else
                            ldr(EnumDTColumns.inteColUM) = "0"
                    End Select

            End Select

            ldr(EnumDTColumns.inteColItemDesc) = pobj.StrItemDesc.Trim
            ldr(EnumDTColumns.inteColRtlPakDesc) = pobj.ObjDEItem.StrRtlPakDesc.Trim
            ldr(EnumDTColumns.inteColPrice) = pobj.StrPrice
            'it is  cost-plus (Carded-based priced item) getprice from price price file
            ldr(EnumDTColumns.inteColUP) = GetRegularPrice(mstrCustNum.Trim & "," & pobj.StrItemNum.Trim, pobj.StrUnit)
            ' A positive override price drives the extended amount; otherwise the price-file unit
            ' price does. Example: qty 3, price 0 and UP 2.25 give 6.75.
            If (Val(pobj.StrPrice) > 0) Then
                ldr(EnumDTColumns.inteColExtended) = GetExtendedPrice(Val(pobj.StrQty), Val(pobj.StrPrice))
            Else
                ldr(EnumDTColumns.inteColExtended) = GetExtendedPrice(pobj.StrQty, ldr(EnumDTColumns.inteColUP))
            End If
            ldr(EnumDTColumns.inteColCR) = pobj.StrCR

            ' With the primary key set, a duplicate warehouse, item and unit raises a
            ' ConstraintException here, so no second row is added and the catch returns an empty
            ' item.
            mdtItems.Rows.Add(ldr)
            lobjOutObject.Fill(ldr)
            Return lobjOutObject
        Catch ex As Exception
            mstrError &= "::Add-" & ex.Message
            Return New ClsDEPSelItem
        End Try
    End Function
    ''' <summary>
    ''' Builds a line from a catalog item. The override price is set to "0", so the extended amount
    ''' always comes from the price-file unit price.
    ''' </summary>
    Public Function Add(pobj As ClsDEPItem, pstrUnit As String, pstrQty As String) As ClsDEPSelItem
        Try
            Dim lobjOutObject As New ClsDEPSelItem
            Dim lblnCostPlusItem As Boolean = False
            Dim ldr As DataRow

            lobjOutObject.StrCustNum = mstrCustNum
            lobjOutObject.StrCustSRNum = mstrCustSRNum
            ldr = mdtItems.NewRow
            ldr(EnumDTColumns.inteColLine) = GetLastLineNumber()
            ldr(EnumDTColumns.inteColWhseCd) = pobj.StrWarehouseCode
            ' The item is padded to six digits with zeros to match the key format the lookup
            ' methods build.
            ldr(EnumDTColumns.inteColItem) = pobj.StrItemNum.PadLeft(6, "0")
            ldr(EnumDTColumns.inteColUnit) = pstrUnit
            ldr(EnumDTColumns.inteColQty) = pstrQty
            Select Case Val(pstrUnit)
                Case 1
                    ldr(EnumDTColumns.inteColUM) = pobj.StrUM1
                Case 2
                    ldr(EnumDTColumns.inteColUM) = pobj.StrUM2
                Case 3
                    ldr(EnumDTColumns.inteColUM) = pobj.StrUM3
                Case 4
                    ldr(EnumDTColumns.inteColUM) = pobj.StrUM4
                Case Else

                    Select Case Val(pobj.StrStdSell)
                        Case 1
                            ldr(EnumDTColumns.inteColUM) = pobj.StrUM1
                        Case 2
                            ldr(EnumDTColumns.inteColUM) = pobj.StrUM2
                        Case 3
                            ldr(EnumDTColumns.inteColUM) = pobj.StrUM3
                        Case 4
                            ldr(EnumDTColumns.inteColUM) = pobj.StrUM4
                        Case Else
                            ldr(EnumDTColumns.inteColUM) = "0"
                    End Select
                    lblnCostPlusItem = True
            End Select

            ldr(EnumDTColumns.inteColItemDesc) = pobj.StrItemDesc
            ldr(EnumDTColumns.inteColRtlPakDesc) = pobj.StrRtlPakDesc
            ldr(EnumDTColumns.inteColPrice) = "0"
            If (lblnCostPlusItem = True) Then
                ldr(EnumDTColumns.inteColUP) = GetRegularPrice(mstrCustNum.Trim & "," & pobj.StrItemNum.Trim, pstrUnit)
            Else
                ldr(EnumDTColumns.inteColUP) = GetRegularPrice(mstrCustNum.Trim & "," & pobj.StrItemNum.Trim, pstrUnit)
            End If

            ' Stored as a plain Single without N2 formatting, so qty "4" with UP 1.5 is stored as
            ' 6 rather than "6.00".
            ldr(EnumDTColumns.inteColExtended) = GetExtendedPrice(pstrQty, ldr(EnumDTColumns.inteColUP))
            'careful here
            mdtItems.Rows.Add(ldr)
            lobjOutObject.Fill(ldr)
            Return lobjOutObject
        Catch ex As Exception
            mstrError &= "::Add-" & ex.Message
            Return New ClsDEPSelItem
        End Try
    End Function
    Private Function GetLastLineNumber() As Integer
        Try
            Dim lintLineNumber As Integer = 1
            If (mdtItems.Rows.Count > 0) Then
                lintLineNumber = mdtItems.Rows(mdtItems.Rows.Count - 1).Item(EnumDTColumns.inteColLine) + 1
            Else
                lintLineNumber = 1
            End If
            Return lintLineNumber
        Catch ex As Exception
            mstrError = ex.Message
            Return 1
        End Try
    End Function

    'This code is used to add NOT ON ITEM FILE item from MIS
    'Phone Order Entry




    Public Function AddNew(pstrItemNo As String, pstrUnit As String, pstrQty As String) As ClsDEPSelItem
        Try
            Dim lobjOutObject As New ClsDEPSelItem
            Dim ldr As DataRow

            ' Adds a placeholder line for an item that isn't on file, with no price-file lookup:
            ' UP and Extended are "0.00" and the unit doubles as the measure. Like Add, it needs
            ' an existing table. The warehouse and item are stored as given, without the padding
            ' the lookup methods apply to their keys.
            ldr = mdtItems.NewRow
            ldr(EnumDTColumns.inteColLine) = GetLastLineNumber()
            ldr(EnumDTColumns.inteColWhseCd) = ObjSettings.StrDefaultWarehouse
            ldr(EnumDTColumns.inteColItem) = pstrItemNo
            ldr(EnumDTColumns.inteColRtlPakDesc) = ""

            ldr(EnumDTColumns.inteColUnit) = pstrUnit
            ldr(EnumDTColumns.inteColQty) = pstrQty
            ldr(EnumDTColumns.inteColUM) = pstrUnit

            ldr(EnumDTColumns.inteColPrice) = ""
            ldr(EnumDTColumns.inteColUP) = "0.00"
            ldr(EnumDTColumns.inteColExtended) = "0.00"
            ldr(EnumDTColumns.inteColCR) = ""

            ldr(EnumDTColumns.inteColItemDesc) = "New Item Not in Item File"

            mdtItems.Rows.Add(ldr)
            lobjOutObject.Fill(ldr)
            Return lobjOutObject
        Catch ex As Exception
            mstrError &= "::Add-" & ex.Message
            Return New ClsDEPSelItem
        End Try
    End Function

    ''' <summary>
    ''' Adds pstrQty to an existing line's quantity and recomputes Extended. A missing line is an
    ''' error here, not a new row.
    ''' </summary>
    Public Function UpdateQty(pstrItemNum As String, pstrUnit As String, pstrQty As String) As Boolean
        Try
            Dim ldr As DataRow
            Dim rgColumns() As String
            Dim sngExtended As Single = 0.0

            'Finding the lcoation and Item Number Key  - SelItem File
            ReDim rgColumns(2)
            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            rgColumns(2) = pstrUnit

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ldr = mdtItems.Rows.Find(rgColumns)
            If ldr Is Nothing Then

                ' Retries with the default warehouse code unpadded, matching rows that were stored
                ' with the raw code.
                rgColumns(0) = ObjSettings.StrDefaultWarehouse  'allow any warehouse has the item but the first warehouse in the warehouse file if a db has item with different warehouse code
                rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
                rgColumns(2) = pstrUnit
                ldr = mdtItems.Rows.Find(rgColumns)
                If (ldr Is Nothing) Then
                    Throw New Exception("not found")
                End If

            End If

                ' Quantities are summed as numbers and stored back as text. Example: a stored "2"
                ' plus "3" gives 5.
                ldr(EnumDTColumns.inteColQty) = Val(ldr(EnumDTColumns.inteColQty)) + Val(pstrQty)

                ' A zero override price means the line is priced from UP. Example: qty 5, price 0
                ' and UP 1.5 give "7.50".
                If (Val(ldr(EnumDTColumns.inteColPrice)) = 0) Then
                    sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColUP))


                Else
                    sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColPrice))

                End If
                ' N2 formats in the current culture, so the text can hold group separators such as
                ' "1,234.50"; CalculateTotalOrder reads it back in the same culture.
                ldr(EnumDTColumns.inteColExtended) = sngExtended.ToString("N2")

            mdtItems.AcceptChanges()
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lowers a line's quantity and removes the line once the quantity reaches zero or less. A
    ''' missing line returns False.
    ''' </summary>
    Public Function RemoveQty(pstrItemNum As String, pstrUnit As String, pstrQty As String) As Boolean
        Try
            Dim ldr As DataRow
            Dim rgColumns() As String
            Dim sngExtended As Single = 0.0

            'Finding the lcoation and Item Number Key  - SelItem File
            ReDim rgColumns(2)
            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            rgColumns(2) = pstrUnit

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ldr = mdtItems.Rows.Find(rgColumns)
            If ldr Is Nothing Then
                Throw New Exception("Not found.")
            End If

            ldr(EnumDTColumns.inteColQty) = Val(ldr(EnumDTColumns.inteColQty)) - Val(pstrQty)

            ' Example: qty 3 minus "5" gives -2, so the row is deleted rather than kept with a
            ' negative quantity.
            If ldr(EnumDTColumns.inteColQty) <= 0 Then
                ldr.Delete()
            Else
                If Val(ldr(EnumDTColumns.inteColPrice)) = 0 Then

                    sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColUP))

                Else
                    sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColPrice))
                End If


                ldr(EnumDTColumns.inteColExtended) = sngExtended.ToString("N2")
            End If

            ' Commits the delete, so the row leaves Rows.
            mdtItems.AcceptChanges()

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sets the quantity outright and keeps the line's override price. A missing line returns
    ''' False.
    ''' </summary>
    Public Function ReplaceQty(pstrItemNum As String, pstrUnit As String, pstrQty As String) As Boolean
        Try
            Dim ldr As DataRow
            Dim rgColumns() As String
            Dim sngExtended As Single = 0.0

            'Finding the lcoation and Item Number Key  - SelItem File
            ReDim rgColumns(2)
            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            rgColumns(2) = pstrUnit

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ldr = mdtItems.Rows.Find(rgColumns)
            If ldr Is Nothing Then
                Throw New Exception("Not found.")
            End If


            ldr(EnumDTColumns.inteColQty) = Val(pstrQty)

            If Val(ldr(EnumDTColumns.inteColPrice)) = 0 Then
                sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColUP))

            Else
                sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColPrice))

            End If

            ldr(EnumDTColumns.inteColExtended) = sngExtended.ToString("N2")
            mdtItems.AcceptChanges()

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets both the quantity and the override price; a price of "0" returns the line to pricing
    ''' from UP.
    ''' </summary>
    Public Function ReplaceQtyPrice(pstrItemNum As String, pstrUnit As String, pstrQty As String, pstrPrice As String) As Boolean
        Try
            Dim ldr As DataRow
            Dim rgColumns() As String
            Dim sngExtended As Single = 0.0
            'Finding the lcoation and Item Number Key  - SelItem File
            ReDim rgColumns(2)
            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            rgColumns(2) = pstrUnit

            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ldr = mdtItems.Rows.Find(rgColumns)
            If ldr Is Nothing Then
                Throw New Exception("Not found.")
            End If

            ldr(EnumDTColumns.inteColQty) = Val(pstrQty)
            ' Val stores the price as a plain number, so "2.50" is kept as 2.5.
            ldr(EnumDTColumns.inteColPrice) = Val(pstrPrice)


            If Val(ldr(EnumDTColumns.inteColPrice)) = 0 Then
                sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColUP))

            Else
                sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColPrice))
            End If
            ldr(EnumDTColumns.inteColExtended) = sngExtended.ToString("N2")
            mdtItems.AcceptChanges()

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Edits the quantity, override price and CR value of a line, and can also move it from
    ''' pstrOldUnit to pstrNewUnit.
    ''' </summary>
    Public Function ReplaceQtyPriceCR(pstrItemNum As String, pstrOldUnit As String, pstrNewUnit As String, pstrQty As String, pstrPrice As String, pstrCR As String) As Boolean
        Try


            Dim ldr As DataRow
            Dim rgColumns() As String
            Dim strItemDescription As String = ""
            Dim lintLineNo As Integer = 0
            Dim sngExtended As Single = 0.0

            'Finding the lcoation and Item Number Key  - SelItem File
            If mdtItems Is Nothing Then
                mdtItems = New DataTable
            End If

            If mdtItems.Rows.Count = 0 Then
                LoadItems()
            End If

            ReDim rgColumns(2)

            ' When the unit changes, the old-unit row is deleted, but its description and line
            ' number are kept for the replacement. If no old-unit row exists, ldr is Nothing and
            ' the method returns False through the catch.
            If pstrOldUnit <> pstrNewUnit Then

                rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
                rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
                rgColumns(2) = pstrOldUnit

                ldr = mdtItems.Rows.Find(rgColumns)
                strItemDescription = ldr.Item(EnumDTColumns.inteColItemDesc)
                lintLineNo = CInt(ldr.Item(EnumDTColumns.inteColLine))
                ldr.Delete()

            End If


            rgColumns(0) = ObjSettings.StrDefaultWarehouse.PadRight(Val(mstrDTColumnLength(EnumDTColumns.inteColItem - 1)))
            rgColumns(1) = pstrItemNum.PadLeft(Val(mstrDTColumnLength(EnumDTColumns.inteColItem)), "0")
            rgColumns(2) = pstrNewUnit

            ldr = mdtItems.Rows.Find(rgColumns)
            ' There is no row yet for the new unit, so one is built here, with UM from GetUM and
            ' UP from the price file.
            If ldr Is Nothing Then
                ldr = mdtItems.NewRow

                ' Zero here means the unit did not change. Example: with 4 rows the new line gets
                ' number 5.
                If lintLineNo = 0 Then
                    lintLineNo = mdtItems.Rows.Count + 1
                End If

                ldr.Item(EnumDTColumns.inteColLine) = lintLineNo
                ldr.Item(EnumDTColumns.inteColWhseCd) = rgColumns(0)
                ldr.Item(EnumDTColumns.inteColItem) = rgColumns(1)
                ldr.Item(EnumDTColumns.inteColUnit) = rgColumns(2)

                ldr.Item(EnumDTColumns.inteColQty) = Val(pstrQty)
                ldr.Item(EnumDTColumns.inteColUM) = GetUM(rgColumns(1), Val(rgColumns(2)))
                ldr.Item(EnumDTColumns.inteColPrice) = Val(pstrPrice)
                ldr.Item(EnumDTColumns.inteColUP) = GetRegularPrice(mstrCustNum.Trim & "," & rgColumns(1).Trim, rgColumns(2))
                If Val(pstrPrice) > 0 Then
                    ldr.Item(EnumDTColumns.inteColExtended) = GetExtendedPrice(pstrQty, pstrPrice)
                Else
                    ldr.Item(EnumDTColumns.inteColExtended) = GetExtendedPrice(pstrQty, ldr.Item(EnumDTColumns.inteColUP))
                End If
                ldr.Item(EnumDTColumns.inteColCR) = pstrCR

                ' The description is carried over from the old-unit row; it is empty when the unit
                ' did not change.
                ldr.Item(EnumDTColumns.inteColItemDesc) = strItemDescription
                mdtItems.Rows.Add(ldr)

            Else


                ' When the unit changes, an existing row for the new unit absorbs the moved
                ' quantity; when it doesn't change, the quantity is replaced. Example: moving 2
                ' into a unit-2 row that already holds 3 gives 5.
                If pstrOldUnit <> pstrNewUnit Then
                    ldr(EnumDTColumns.inteColQty) += Val(pstrQty)
                Else
                    ldr(EnumDTColumns.inteColQty) = Val(pstrQty)
                End If

                ldr(EnumDTColumns.inteColPrice) = Val(pstrPrice)

                If Val(ldr(EnumDTColumns.inteColPrice)) = 0 Then
                    sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColUP))

                Else
                    sngExtended = Val(ldr(EnumDTColumns.inteColQty)) * Val(ldr(EnumDTColumns.inteColPrice))
                End If


                ldr(EnumDTColumns.inteColExtended) = sngExtended.ToString("N2")
                ldr(EnumDTColumns.inteColCR) = pstrCR
            End If

            ' Commits both the deletion of the old-unit row and the edits to the new one.
            mdtItems.AcceptChanges()
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Holds only the most recent sum. CalculateTotalOrder and InternalLoadItemLines reset it.
    ''' </summary>
    Private msngTotalOrder As Single = 0.00
    Public ReadOnly Property SngTotalOrder As Single
        Get
            Return CalculateTotalOrder()
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on every read of SngTotalOrder by summing Extended, read in the current culture. A missing table
    ''' gives 0.
    ''' </summary>
    Private Function CalculateTotalOrder() As Single
        Try
            msngTotalOrder = 0.0
            For iLoop As Integer = 0 To mdtItems.Rows.Count - 1
                Dim lsngExtended As Single = 0
                ' Example: in a culture that uses "," as its group separator, "1,234.50" parses to
                ' 1234.5, where Val would stop at the comma and give 1.
                If Single.TryParse(mdtItems.Rows(iLoop).Item(EnumDTColumns.inteColExtended).ToString, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, lsngExtended) Then
                    msngTotalOrder += lsngExtended
                Else
                    ' Fallback for text the current culture can't parse. Val reads a leading
                    ' number with a period decimal and gives 0 when there is none.
                    msngTotalOrder += Val(mdtItems.Rows(iLoop).Item(EnumDTColumns.inteColExtended).ToString)
                End If
            Next

            Return msngTotalOrder
        Catch ex As Exception
            mstrError = ex.Message
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Builds only the schema. It adds each missing column by name, with Line as Int32 and the rest
    ''' as the default string type, then sets the key. Columns that already exist are kept, so a
    ''' table that already has some columns only gains the rest.
    ''' </summary>
    Private Function InternalLoadItems() As Boolean
        Try
            For lintColNum As Integer = 0 To EnumDTColumns.inteColCount - 1
                If mdtItems.Columns.Contains(mstrDTColumn(lintColNum)) Then Continue For
                If lintColNum = EnumDTColumns.inteColLine Then
                    mdtItems.Columns.Add(mstrDTColumn(lintColNum), Type.GetType("System.Int32"))
                Else
                    mdtItems.Columns.Add(mstrDTColumn(lintColNum))
                End If
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadItems - problem with columns. " & ex.Message
            Return False
        End Try

        Try
            Dim ldc(3) As DataColumn
            ' The key order of Whse, Item# and Unit matches the three-part arrays passed to
            ' Rows.Find throughout the class.
            ldc(0) = mdtItems.Columns.Item(EnumDTColumns.inteColWhseCd)
            ldc(1) = mdtItems.Columns.Item(EnumDTColumns.inteColItem)
            ldc(2) = mdtItems.Columns.Item(EnumDTColumns.inteColUnit)

            mdtItems.PrimaryKey = ldc
        Catch ex As Exception
            mstrError = "Error: InternalLoadItems - problem with items file. " & ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Creates the same schema as InternalLoadItems, then adds one row per order line. The key is
    ''' set after the rows are added, so duplicate warehouse, item and unit lines make setting the
    ''' key fail and the method returns False.
    ''' </summary>
    Private Function InternalLoadItemLines(pobj As ClsDEPOrderLines) As Boolean

        msngTotalOrder = 0.0
        Try
            For lintColNum As Integer = 0 To EnumDTColumns.inteColCount - 1
                If mdtItems.Columns.Contains(mstrDTColumn(lintColNum)) Then Continue For
                If lintColNum = EnumDTColumns.inteColLine Then
                    mdtItems.Columns.Add(mstrDTColumn(lintColNum), Type.GetType("System.Int32"))
                Else
                    mdtItems.Columns.Add(mstrDTColumn(lintColNum))
                End If
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadItemLines - problem with columns. " & ex.Message
            Return False
        End Try
        Try
            Dim lstrItemNo As String = ""
            Dim sngExtended As Single = 0.0


            ' pobj is indexed from 1 to Count.
            For inteCount As Integer = 1 To pobj.Count
                Dim ldr As DataRow
                ldr = mdtItems.NewRow
                ' Line numbers follow load order: 1, 2, 3 and so on.
                ldr(EnumDTColumns.inteColLine) = mdtItems.Rows.Count + 1
                ldr(EnumDTColumns.inteColWhseCd) = ObjSettings.StrDefaultWarehouse
                ' The key's item part joins the item number and filler fields, while the price
                ' lookup below uses mstrItemNo alone.
                lstrItemNo = pobj.Item(inteCount).mstrItemNo & pobj.Item(inteCount).mstrFiller
                ldr(EnumDTColumns.inteColItem) = lstrItemNo
                ldr(EnumDTColumns.inteColUnit) = Val(pobj.Item(inteCount).mstrUnit)
                ldr(EnumDTColumns.inteColQty) = Val(pobj.Item(inteCount).mstrQty)
                ldr(EnumDTColumns.inteColUM) = GetUM(lstrItemNo, Val(pobj.Item(inteCount).mstrUnit))
                ' The price is written with invariant two decimals, so Val, which always reads a
                ' period, parses it back. Example: 2.5 becomes "2.50".
                ldr(EnumDTColumns.inteColPrice) = pobj.Item(inteCount).msngPrice.ToString("F2", Globalization.CultureInfo.InvariantCulture)

                ldr(EnumDTColumns.inteColUP) = GetRegularPrice(StrCustNum & "," & pobj.Item(inteCount).mstrItemNo, pobj.Item(inteCount).mstrUnit)

                ' Example: price 2.5 with qty 4 gives "10.00"; price 0, UP 1.25 and qty 4 give
                ' "5.00".
                If pobj.Item(inteCount).msngPrice > 0 Then
                    sngExtended = pobj.Item(inteCount).msngPrice * Val(ldr(EnumDTColumns.inteColQty))
                Else
                    sngExtended = Val(ldr(EnumDTColumns.inteColUP)) * Val(ldr(EnumDTColumns.inteColQty))
                End If
                ldr(EnumDTColumns.inteColExtended) = sngExtended.ToString("N2")

                ldr(EnumDTColumns.inteColCR) = pobj.Item(inteCount).mstrCReason
                mdtItems.Rows.Add(ldr)
                ldr = Nothing
            Next
        Catch ex As Exception
            mstrError = "Error: InternalLoadItems - problem with Item.DAT file. " & ex.Message
            Return False
        End Try

        Try
            Dim ldc(3) As DataColumn
            ldc(0) = mdtItems.Columns.Item(EnumDTColumns.inteColWhseCd)
            ldc(1) = mdtItems.Columns.Item(EnumDTColumns.inteColItem)
            ldc(2) = mdtItems.Columns.Item(EnumDTColumns.inteColUnit)

            mdtItems.PrimaryKey = ldc
        Catch ex As Exception
            mstrError = "Error: InternalLoadItems - problem with items file. " & ex.Message
            Return False
        End Try

        Return True
    End Function

#Region "Price Information"
    ''' <summary>
    ''' Unit-of-measure rule: units 1 to 4 pick that measure of the item on file, otherwise the
    ''' standard selling unit's measure, otherwise "0". An item not on file gives "0".
    ''' </summary>
    Private Function GetUM(pstrItem As String, pstrUnit As String) As String

        Try
            Dim objItem As New ClsSQLItem()
            ' An item that can't be loaded gives "0" straight away. Val reads a unit such as "02"
            ' as 2.
            If Not objItem.LoadItem(pstrItem.Trim) Then Return "0"
            Select Case Val(pstrUnit)
                Case 1
                    Return objItem.StrUM1
                Case 2
                    Return objItem.StrUM2
                Case 3
                    Return objItem.StrUM3
                Case 4
                    Return objItem.StrUM4
                Case Else
                    Select Case Val(objItem.StrStdSell)
                        Case 1
                            Return objItem.StrUM1
                        Case 2
                            Return objItem.StrUM2
                        Case 3
                            Return objItem.StrUM3
                        Case 4
                            Return objItem.StrUM4
                        Case Else
                            Return "0"
                    End Select
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            Return "0"
        End Try

    End Function
    ''' <summary>
    ''' Returns the unit price for a "customer,item" key from the main or alternate price file,
    ''' chosen by mblnUseAltSRPriceFile. Any exception gives 0.
    ''' </summary>
    Public Function GetRegularPrice(pstrCustItem As String, pstrUnit As String) As Single
        Try
            Dim objPrice As New ClsDEPPriceLine()
            If (mblnUseAltSRPriceFile) Then
                objPrice = gobjSettings.ObjAltPrice.FindItem(pstrCustItem)
            Else
                objPrice = gobjSettings.ObjPrice.FindItem(pstrCustItem)
            End If


            ' Units 2 to 4 return their stored price directly, even when it is zero; only unit 1
            ' has a fallback.
            Select Case Val(pstrUnit)
                Case 1
                    If objPrice.sngU1Price <> 0 Then
                        Return objPrice.sngU1Price
                    Else
                        Dim objItem As New ClsSQLItem
                        objItem.LoadItem(pstrCustItem.Split(","c)(1).Trim)
                        ' When the unit-1 price is 0, it is derived from the standard selling
                        ' unit's price divided by the pack quantities in the item master, with the
                        ' item number taken from after the comma. Example: standard unit 2 with a
                        ' U2 price of 12.00 and QM2 of 12 gives 1.00; standard unit 3 with 24.00,
                        ' QM2 12 and QM3 2 also gives 1.00.
                        Select Case objPrice.intSSUnit
                            Case 1
                                Return objPrice.sngU1Price
                            Case 2
                                Return objPrice.sngU2Price / Val(objItem.StrQM2)
                            Case 3
                                Return objPrice.sngU3Price / (Val(objItem.StrQM2) * Val(objItem.StrQM3))
                            Case 4
                                Return objPrice.sngU4Price / Val(Val(objItem.StrQM2) * Val(objItem.StrQM3) * Val(objItem.StrQM4))
                            Case Else
                                Return 0
                        End Select

                    End If
                Case 2
                    Return objPrice.sngU2Price
                Case 3
                    Return objPrice.sngU3Price
                Case 4
                    Return objPrice.sngU4Price
                ' Any other unit uses the standard selling unit's price, and 0 when that unit is
                ' outside 1 to 4.
                Case Else
                    Select Case objPrice.intSSUnit
                        Case 1
                            Return objPrice.sngU1Price
                        Case 2
                            Return objPrice.sngU2Price
                        Case 3
                            Return objPrice.sngU3Price
                        Case 4
                            Return objPrice.sngU4Price
                        Case Else
                            Return 0
                    End Select
            End Select

        Catch ex As Exception
            mstrError = ex.Message
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Always reads the main price file whatever the alternate flag says, and returns the unit-1
    ''' retail value.
    ''' </summary>
    Public Function GetRetailPrice(pstrCustItem As String) As Single
        Try
            Dim objPrice As New ClsDEPPriceLine()
            objPrice = gobjSettings.ObjPrice.FindItem(pstrCustItem)
            Return objPrice.sngU1Retail

        Catch ex As Exception
            mstrError = ex.Message
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Val ignores culture and stops at the first non-numeric character, so "1,5" is read as 1 and
    ''' empty text as 0.
    ''' </summary>
    Private Function GetExtendedPrice(pstrQty As String, pstrPrice As String) As Single
        Try
            Return Val(pstrQty) * Val(pstrPrice)
        Catch ex As Exception
            mstrError = ex.Message
            Return 0
        End Try
    End Function

#End Region
End Class
