''' <summary>
''' Holds one selected item line as fixed-width strings and prices it. Fill and FillNew load it from
''' a DataRow by column position, and Copy loads it from a ClsDEPItem. The column order comes from
''' EnumDTColumns, and the widths come from a parallel comma list. Reading StrUP calls
''' CalculatePrice when the unit price is zero. CalculatePrice then uses GetRegularPrice, which
''' searches either the primary or the alternate price file. The StrCustSRNum setter picks which
''' file, so it should be set before pricing. SngExtended prefers an explicit Price over the unit
''' price.
''' </summary>
Public Class ClsDEPSelItem
    ' Class for the SelItem.dbf file
    Public mstrError As String = ""

    ''' <summary>
    ''' Column names in DataRow order; each position matches a value of EnumDTColumns.
    ''' </summary>
    Private mstrDTColumns As String = "Line,WhseCd,ItemNum,Unit,Qty,UM,ItemDesc,RtlPakDesc,Price,UP,Extended,CR"
    Private mstrDTColumn() As String = mstrDTColumns.Split(","c)
    ''' <summary>
    ''' Widths parallel to the names, so index 6 (ItemDesc) is 35 characters and index 1 (WhseCd) is
    ''' 6.
    ''' </summary>
    Private mstrDTColumnLengths As String = "3,6,6,1,3,3,35,10,5,5,5,6"
    ''' <summary>
    ''' Kept as strings; the Int...Len properties return them as Integer through implicit
    ''' conversion.
    ''' </summary>
    Private mstrDTColumnLength() As String = mstrDTColumnLengths.Split(","c)

    Private mstrCustSRNum As String = StrNull
    Private mstrCustNum As String = StrNull
    Private mstrWarehouseCode As String = StrNull
    Private mstrItemNumber As String = StrNull
    Private mstrItemDesc As String = StrNull
    Private mstrRtlPakDesc As String = StrNull
    Private mstrUnit As String = StrNull
    Private mstrQty As String = StrNull
    Private mstrUM As String = StrNull
    Private mstrPrice As String = StrNull
    Private mstrUP As String = StrNull
    Private mstrCR As String = StrNull
    Private mstrExtended As String = StrNull
    Private mblnNewItem As Boolean = False
    Private mclsDEPItem As ClsDEPItem
    Private mblnUseAltSRPriceFile As Boolean = False

    Public Sub New()
        Try
            ' Counts created instances in the shared settings; any error is swallowed so
            ' construction cannot fail here.
            modDEPGlobals.ObjSettings.intSelItemInstance += 1
        Catch ex As Exception
        End Try
    End Sub

    Public Sub CleanUp()
        Try
            ' Drops the cached item, so the next ObjDEItem read builds a fresh one.
            mclsDEPItem = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Indexes both the width array and the DataRow columns; inteColCount equals the 12 entries in
    ''' each list.
    ''' </summary>
    Private Enum EnumDTColumns As Integer
        inteColLine = 0
        inteColWhseCd = 1
        inteColItem = 2
        inteColUnit = 3
        inteColQty = 4
        inteColUM = 5
        inteColItemDesc = 6
        inteColRtlPakDesc = 7
        inteColPrice = 8
        inteColUP = 9
        inteColExtended = 10
        inteColCR = 11
        inteColCount = 12
    End Enum

    Public Property StrCustSRNum() As String
        Get
            Return mstrCustSRNum
        End Get
        Set(ByVal Value As String)
            ' The flag is cleared first so a previous salesman number cannot leave it set; it
            ' turns on only in salesman mode when this number differs from the configured one, and
            ' GetRegularPrice then uses the alternate price file.
            mblnUseAltSRPriceFile = False
            mstrCustSRNum = Value
            If modDEPGlobals.ObjSettings.BlnSalesmanMode AndAlso mstrCustSRNum <> modDEPGlobals.ObjSettings.StrSlsmnNo Then mblnUseAltSRPriceFile = True
        End Set
    End Property

    Public Property StrCustNum() As String
        Get
            Return mstrCustNum
        End Get
        Set(ByVal Value As String)
            mstrCustNum = Value
        End Set
    End Property

    Public Property StrWarehouseCode() As String
        Get
            Return mstrWarehouseCode
        End Get
        Set(ByVal Value As String)
            mstrWarehouseCode = Value
        End Set
    End Property

    Public Property StrItemNum() As String
        Get
            Return mstrItemNumber
        End Get
        Set(ByVal Value As String)
            mstrItemNumber = Value
        End Set
    End Property

    Public Property StrUnit() As String
        Get
            Return mstrUnit
        End Get
        Set(ByVal Value As String)
            mstrUnit = Value
        End Set
    End Property

    Public Property StrQty() As String
        Get
            Return mstrQty
        End Get
        Set(ByVal Value As String)
            mstrQty = Value
        End Set
    End Property

    Public Property StrUM() As String
        Get
            Return mstrUM
        End Get
        Set(ByVal Value As String)
            mstrUM = Value
        End Set
    End Property

    Public Property StrItemDesc() As String
        Get
            Return mstrItemDesc
        End Get
        Set(ByVal Value As String)
            mstrItemDesc = Value
        End Set
    End Property

    Public Property StrRtlPakDesc() As String
        Get
            Return mstrRtlPakDesc
        End Get
        Set(ByVal Value As String)
            mstrRtlPakDesc = Value
        End Set
    End Property

    Public Property StrPrice() As String
        Get
            Return mstrPrice
        End Get
        Set(ByVal Value As String)
            mstrPrice = Value
        End Set
    End Property

    Public Property StrUP() As String
        Get
            ' Val gives 0 for "", "00000" or "0.00", so an unpriced line is recalculated on read;
            ' this also rewrites mstrPrice and mstrExtended, and it repeats on every read while
            ' the lookup still finds no price.
            If Val(mstrUP) = 0 Then
                CalculatePrice()
            End If
            Return mstrUP
        End Get
        Set(ByVal Value As String)
            mstrUP = Value
        End Set
    End Property

    Public ReadOnly Property SngExtended() As Single
        Get
            ' A nonzero Price overrides the unit price: Price "2.50" and Qty "4" give 10, while
            ' Price 0 with UP 1.25 gives 5. Reading StrUP here may trigger CalculatePrice.
            If Val(StrPrice) <> 0 Then
                Return Val(StrPrice) * Val(StrQty)
            Else
                Return Val(StrUP) * Val(StrQty)
            End If
        End Get
    End Property

    Public Property StrCR() As String
        Get
            Return mstrCR
        End Get
        Set(ByVal Value As String)
            mstrCR = Value
        End Set
    End Property

    Public Property BlnNewItem() As Boolean
        Get
            Return mblnNewItem
        End Get
        Set(ByVal Value As Boolean)
            mblnNewItem = Value
        End Set
    End Property

    Public ReadOnly Property ObjDEItem() As ClsDEPItem
        Get
            ' Created on first access and kept until CleanUp.
            If mclsDEPItem Is Nothing Then
                mclsDEPItem = New ClsDEPItem
            End If
            Return mclsDEPItem
        End Get
    End Property

    Public ReadOnly Property IntWarehouseCodeLen() As Integer
        Get
            ' Converts the stored width text to Integer, giving 6 for the warehouse code.
            Return mstrDTColumnLength(EnumDTColumns.inteColWhseCd)
        End Get
    End Property

    Public ReadOnly Property IntItemNumLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColItem)
        End Get
    End Property

    Public ReadOnly Property IntItemDescLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColItemDesc)
        End Get
    End Property

    Public ReadOnly Property IntRtlPakDescLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColRtlPakDesc)
        End Get
    End Property

    Public ReadOnly Property IntUnitLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColUnit)
        End Get
    End Property

    Public ReadOnly Property IntUmLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColUM)
        End Get
    End Property

    Public ReadOnly Property IntQtyLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColQty)
        End Get
    End Property

    Public ReadOnly Property IntPriceLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColPrice)
        End Get
    End Property

    Public ReadOnly Property IntCRLen() As Integer
        Get
            Return mstrDTColumnLength(EnumDTColumns.inteColCR)
        End Get
    End Property

    ''' <summary>
    ''' Warehouse, item, description, Unit and UM must be readable, or the whole fill fails with
    ''' mstrError set. Optional columns fall back to zero-filled text of their field width, such as
    ''' "000" for Qty and "00000" for Price. A DBNull value fails the string assignment and takes
    ''' the same fallback.
    ''' </summary>
    Public Function Fill(ByVal pdr As DataRow) As Boolean
        Try
            mstrWarehouseCode = pdr(EnumDTColumns.inteColWhseCd)
            mstrItemNumber = pdr(EnumDTColumns.inteColItem)
            StrItemDesc = pdr(EnumDTColumns.inteColItemDesc)
            Try
                StrRtlPakDesc = pdr(EnumDTColumns.inteColRtlPakDesc)
            Catch ex As Exception
                StrRtlPakDesc = ""
            End Try
            mstrUnit = pdr(EnumDTColumns.inteColUnit)
            mstrUM = pdr(EnumDTColumns.inteColUM)
            Try
                mstrQty = pdr(EnumDTColumns.inteColQty)
            Catch ex As Exception
                mstrQty = "000"
            End Try
            Try
                mstrPrice = pdr(EnumDTColumns.inteColPrice)
            Catch ex As Exception
                mstrPrice = "00000"
            End Try
            Try
                mstrUP = pdr(EnumDTColumns.inteColUP)
            Catch ex As Exception
                mstrUP = "00000"
            End Try
            Try
                mstrExtended = pdr(EnumDTColumns.inteColExtended)
            Catch ex As Exception
                mstrExtended = "00000"
            End Try
            Try
                mstrCR = pdr(EnumDTColumns.inteColCR)
            Catch ex As Exception
                mstrCR = " "
            End Try
            ' Marks the line as loaded rather than newly added.
            mblnNewItem = False
            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads only warehouse, item and description; every other field keeps its current value, which
    ''' is StrNull on a fresh instance.
    ''' </summary>
    Public Function FillNew(ByVal pdr As DataRow) As Boolean
        Try
            mstrWarehouseCode = pdr(EnumDTColumns.inteColWhseCd)
            mstrItemNumber = pdr(EnumDTColumns.inteColItem)
            mstrItemDesc = pdr(EnumDTColumns.inteColItemDesc)
            mblnNewItem = True
            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    Public Function Copy(ByVal pobjSrcItem As ClsDEPItem) As Boolean
        Try
            mstrWarehouseCode = pobjSrcItem.StrWarehouseCode
            mstrItemNumber = pobjSrcItem.StrItemNum
            ' Unit becomes "0", which GetRegularPrice treats as "use the standard selling unit".
            mstrUnit = 0
            mstrItemDesc = pobjSrcItem.StrItemDesc
            mblnNewItem = True
            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes price, unit price and extended amount from the current fields. It returns False
    ''' only if formatting or storing fails. Val yields 0 for non-numeric text, and the quantity is
    ''' converted to Integer, so fractional quantities are rounded.
    ''' </summary>
    Public Function CalculatePrice() As Boolean
        Try
            Dim inteQty As Integer = 0
            Dim sngPrice As Single = 0
            Dim sngUP As Single = 0
            Dim sngExtended As Single = 0
            Try
                inteQty = Val(mstrQty)
            Catch ex As Exception
                inteQty = 0
            End Try
            Try
                sngPrice = Val(mstrPrice)
            Catch ex As Exception
                sngPrice = 0
            End Try
            Try
                ' The price file key is the customer number and the item number joined by a comma;
                ' a failed lookup leaves the unit price at 0.
                sngUP = GetRegularPrice(mstrCustNum & "," & mstrItemNumber, mstrUnit)
            Catch ex As Exception
                sngUP = 0
            End Try
            ' Same precedence as SngExtended: an explicit price wins over the looked-up unit
            ' price.
            If sngPrice <> 0 Then
                sngExtended = inteQty * sngPrice
            Else
                sngExtended = inteQty * sngUP
            End If
            ' Stored as invariant two-decimal text, so Qty 3, Price 0 and UP 1.5 become "0.00",
            ' "1.50" and "4.50".
            mstrPrice = sngPrice.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
            mstrUP = sngUP.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
            mstrExtended = sngExtended.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
            Return True
        Catch ex As Exception
            Me.mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the price for the requested unit from the matching price line, or 0 when none can be
    ''' determined.
    ''' </summary>
    Private Function GetRegularPrice(ByVal pstrCustItem As String, ByVal pstrUnit As String) As Single
        Try
            Dim objPriceLine As New ClsDEPPriceLine
            ' Alternate file only when StrCustSRNum set the flag; otherwise the primary file.
            If mblnUseAltSRPriceFile Then
                objPriceLine = gobjSettings.ObjAltPrice.FindItem(pstrCustItem.Trim)
            Else
                objPriceLine = gobjSettings.ObjPrice.FindItem(pstrCustItem.Trim)
            End If
            ' Units 1 to 4 select that unit's price directly; any other value falls back to the
            ' standard selling unit.
            Dim dblUnit As Double = Val(pstrUnit)
            If dblUnit = 1 Then
                ' A zero unit-1 price is derived from the standard selling unit's price divided by
                ' the unit multipliers.
                If objPriceLine.sngU1Price <> 0 Then
                    Return objPriceLine.sngU1Price
                Else
                    ' The multipliers StrQM2 to StrQM4 come from the item record, loaded by item
                    ' number.
                    Dim objItem As New ClsSQLItem
                    objItem.LoadItem(mstrItemNumber.Trim)
                    Select Case objPriceLine.intSSUnit
                        Case 1
                            Return objPriceLine.sngU1Price
                        Case 2
                            Return objPriceLine.sngU2Price / Val(objItem.StrQM2)
                        Case 3
                            ' Example: standard unit 3 priced 24 with QM2 = 2 and QM3 = 6 gives 24
                            ' / 12 = 2 per unit 1.
                            Return objPriceLine.sngU3Price / (Val(objItem.StrQM2) * Val(objItem.StrQM3))
                        Case 4
                            Return objPriceLine.sngU4Price / (Val(objItem.StrQM2) * Val(objItem.StrQM3) * Val(objItem.StrQM4))
                        Case Else
                            Return 0
                    End Select
                End If
            ElseIf dblUnit = 2 Then
                Return objPriceLine.sngU2Price
            ElseIf dblUnit = 3 Then
                Return objPriceLine.sngU3Price
            ElseIf dblUnit = 4 Then
                Return objPriceLine.sngU4Price
            Else
                ' Reached for unit 0, blank or out-of-range units, such as after Copy sets the
                ' unit to 0.
                Select Case objPriceLine.intSSUnit
                    Case 1
                        Return objPriceLine.sngU1Price
                    Case 2
                        Return objPriceLine.sngU2Price
                    Case 3
                        Return objPriceLine.sngU3Price
                    Case 4
                        Return objPriceLine.sngU4Price
                    Case Else
                        Return 0
                End Select
            End If
        Catch ex As Exception
            ' Any failure records the message and returns 0, which CalculatePrice treats as having
            ' no unit price.
            mstrError = ex.Message
            Return 0
        End Try
    End Function
End Class
