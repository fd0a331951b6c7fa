''' <summary>
''' Holds one stock item's details as strings, loaded by position from a DataRow, created as a
''' placeholder for an item with no full row, or copied from another instance. Fill reads columns 0
''' to 28 and then tries columns 29 to 34; when those extra columns are absent or unreadable it
''' stores "0" in each of them and clears BlnUseVersion2, so callers can tell which row layout was
''' seen. Fill and Copy clear BlnNewItem, while both FillNew overloads set it. Failures leave the
''' exception message in StrError and make the method return False. The item values are read-only,
''' so these methods are the only way they change.
''' </summary>
Public Class ClsDEPItem
    Private mstrError As String = ""
    Private mstrTopic As String = StrNull
    Private mstrWarehouseCode As String = StrNull
    Private mstrItemNumber As String = StrNull
    Private mstrItemDesc As String = StrNull
    Private mstrUM1 As String = StrNull
    Private mstrUM2 As String = StrNull
    Private mstrUM3 As String = StrNull
    Private mstrUM4 As String = StrNull
    Private mstrU1ss As String = StrNull
    Private mstrU2ss As String = StrNull
    Private mstrU3ss As String = StrNull
    Private mstrU4ss As String = StrNull
    Private mstrQM1 As String = StrNull
    Private mstrQM2 As String = StrNull
    Private mstrQM3 As String = StrNull
    Private mstrQM4 As String = StrNull
    Private mstrUPC1 As String = StrNull
    Private mstrUPC2 As String = StrNull
    Private mstrUPC3 As String = StrNull
    Private mstrUPC4 As String = StrNull
    Private mstrRtlPakDesc As String = StrNull
    Private mstrGuaranteedReturn As String = StrNull
    Private mstrSubItem As String = StrNull
    Private mstrQOH1 As String = StrNull
    Private mstrQOH2 As String = StrNull
    Private mstrQOH3 As String = StrNull
    Private mstrQOH4 As String = StrNull
    Private mstrItemStatus As String = StrNull
    Private mstrStdSell As String = StrNull
    ''' <summary>
    ''' Fill sets this True only when columns 29 to 34 were all read; Copy takes the source's value,
    ''' and the public setter lets callers change it too.
    ''' </summary>
    Private mblnUseVersion2 As Boolean = False
    Private mstrQOHSSU As String = StrNull
    Private mstrCatNo As String = StrNull
    Private mstrSCNo As String = StrNull
    Private mstrPCNo As String = StrNull
    Private mstrBrand As String = StrNull
    Private mstrPHNo As String = StrNull
    Public Property StrError As String
        Get
            StrError = mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property
    ''' <summary>
    ''' Values exposed read-only here change only through Fill, FillNew or Copy.
    ''' </summary>
    Public ReadOnly Property StrTopic As String
        Get
            StrTopic = mstrTopic
        End Get
    End Property
    Public ReadOnly Property StrWarehouseCode As String
        Get
            StrWarehouseCode = mstrWarehouseCode
        End Get
    End Property
    Public ReadOnly Property StrItemNum As String
        Get
            StrItemNum = mstrItemNumber
        End Get
    End Property
    Public ReadOnly Property StrItemDesc As String
        Get
            StrItemDesc = mstrItemDesc
        End Get
    End Property
    Public ReadOnly Property StrUM1 As String
        Get
            StrUM1 = mstrUM1
        End Get
    End Property
    Public ReadOnly Property StrUM2 As String
        Get
            StrUM2 = mstrUM2
        End Get
    End Property
    Public ReadOnly Property StrUM3 As String
        Get
            StrUM3 = mstrUM3
        End Get
    End Property
    Public ReadOnly Property StrUM4 As String
        Get
            StrUM4 = mstrUM4
        End Get
    End Property
    Public ReadOnly Property StrU1ss As String
        Get
            StrU1ss = mstrU1ss
        End Get
    End Property
    Public ReadOnly Property StrU2ss As String
        Get
            StrU2ss = mstrU2ss
        End Get
    End Property
    Public ReadOnly Property StrU3ss As String
        Get
            StrU3ss = mstrU3ss
        End Get
    End Property
    Public ReadOnly Property StrU4ss As String
        Get
            StrU4ss = mstrU4ss
        End Get
    End Property
    Public ReadOnly Property StrQM1 As String
        Get
            StrQM1 = mstrQM1
        End Get
    End Property
    Public ReadOnly Property StrQM2 As String
        Get
            StrQM2 = mstrQM2
        End Get
    End Property
    Public ReadOnly Property StrQM3 As String
        Get
            StrQM3 = mstrQM3
        End Get
    End Property
    Public ReadOnly Property StrQM4 As String
        Get
            StrQM4 = mstrQM4
        End Get
    End Property
    Public ReadOnly Property StrUPC1 As String
        Get
            StrUPC1 = mstrUPC1
        End Get
    End Property
    Public ReadOnly Property StrUPC2 As String
        Get
            StrUPC2 = mstrUPC2
        End Get
    End Property
    Public ReadOnly Property StrUPC3 As String
        Get
            StrUPC3 = mstrUPC3
        End Get
    End Property
    Public ReadOnly Property StrUPC4 As String
        Get
            StrUPC4 = mstrUPC4
        End Get
    End Property
    Public ReadOnly Property StrRtlPakDesc As String
        Get
            StrRtlPakDesc = mstrRtlPakDesc
        End Get
    End Property
    Public ReadOnly Property StrGuaranteedReturn As String
        Get
            StrGuaranteedReturn = mstrGuaranteedReturn
        End Get
    End Property
    Public ReadOnly Property StrSubItem As String
        Get
            StrSubItem = mstrSubItem
        End Get
    End Property
    Public ReadOnly Property StrQOH1 As String
        Get
            StrQOH1 = mstrQOH1
        End Get
    End Property
    Public ReadOnly Property StrQOH2 As String
        Get
            StrQOH2 = mstrQOH2
        End Get
    End Property
    Public ReadOnly Property StrQOH3 As String
        Get
            StrQOH3 = mstrQOH3
        End Get
    End Property
    Public ReadOnly Property StrQOH4 As String
        Get
            StrQOH4 = mstrQOH4
        End Get
    End Property
    Public ReadOnly Property StrItemStatus As String
        Get
            StrItemStatus = mstrItemStatus
        End Get
    End Property
    Public ReadOnly Property StrStdSell As String
        Get
            StrStdSell = mstrStdSell
        End Get
    End Property
    ''' <summary>
    ''' Unlike the item values this flag is writable from outside, so it need not match the columns
    ''' actually read.
    ''' </summary>
    Public Property BlnUseVersion2 As Boolean
        Get
            BlnUseVersion2 = mblnUseVersion2
        End Get
        Set(value As Boolean)
            mblnUseVersion2 = value
        End Set
    End Property
    Public ReadOnly Property StrQOHSSU As String
        Get
            StrQOHSSU = mstrQOHSSU
        End Get
    End Property
    Public ReadOnly Property StrCatNo As String
        Get
            StrCatNo = mstrCatNo
        End Get
    End Property
    Public ReadOnly Property StrSCNo As String
        Get
            StrSCNo = mstrSCNo
        End Get
    End Property
    Public ReadOnly Property StrPCNo As String
        Get
            StrPCNo = mstrPCNo
        End Get
    End Property
    Public ReadOnly Property StrBrand As String
        Get
            StrBrand = mstrBrand
        End Get
    End Property
    Public ReadOnly Property StrPHNo As String
        Get
            StrPHNo = mstrPHNo
        End Get
    End Property

    ''' <summary>
    ''' True after either FillNew overload and False after Fill or Copy; callers can also set it
    ''' directly.
    ''' </summary>
    Private mblnNewItem As Boolean = False
    Public Property BlnNewItem As Boolean
        Get
            BlnNewItem = mblnNewItem
        End Get
        Set(value As Boolean)
            mblnNewItem = value
        End Set
    End Property
    ''' <summary>
    ''' The row must hold its columns in the order assigned below, since only positions are used,
    ''' not names. Each value is converted to String on assignment; a DBNull or a missing position
    ''' from 0 to 28 throws, and fields assigned before that point keep their new values while the
    ''' rest keep their old ones.
    ''' </summary>
    Public Function Fill(ByVal pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr(0)
            mstrWarehouseCode = pdr(1)
            mstrItemNumber = pdr(2)
            mstrItemDesc = pdr(3)
            mstrUM1 = pdr(4)
            mstrUM2 = pdr(5)
            mstrUM3 = pdr(6)
            mstrUM4 = pdr(7)
            mstrU1ss = pdr(8)
            mstrU2ss = pdr(9)
            mstrU3ss = pdr(10)
            mstrU4ss = pdr(11)
            mstrQM1 = pdr(12)
            mstrQM2 = pdr(13)
            mstrQM3 = pdr(14)
            mstrQM4 = pdr(15)
            mstrUPC1 = pdr(16)
            mstrUPC2 = pdr(17)
            mstrUPC3 = pdr(18)
            mstrUPC4 = pdr(19)
            mstrRtlPakDesc = pdr(20)
            mstrGuaranteedReturn = pdr(21)
            mstrSubItem = pdr(22)
            mstrQOH1 = pdr(23)
            mstrQOH2 = pdr(24)
            mstrQOH3 = pdr(25)
            mstrQOH4 = pdr(26)
            mstrItemStatus = pdr(27)
            mstrStdSell = pdr(28)
            ' Columns 29 to 34 are optional: a row with exactly 29 columns throws on the first
            ' read here and lands in the Catch.
            Try
                'Filling these up here to prevent a nullpointer
                mstrQOHSSU = pdr(29)
                mstrCatNo = pdr(30)
                mstrSCNo = pdr(31)
                mstrPCNo = pdr(32)
                mstrBrand = pdr(33)
                mstrPHNo = pdr(34)
                mblnUseVersion2 = True
            Catch ex As Exception
                ' The integer 0 is converted, so each extended field becomes the text "0",
                ' overwriting any value read before the failure; e.g. a row whose column 31 is
                ' DBNull ends with QOHSSU, CatNo and SCNo all "0".
                mblnUseVersion2 = False
                mstrQOHSSU = 0
                mstrCatNo = 0
                mstrSCNo = 0
                mstrPCNo = 0
                mstrBrand = 0
                mstrPHNo = 0
            End Try
            ' Reached only when columns 0 to 28 converted, so the object is marked as a regular
            ' item whatever its earlier state.
            mblnNewItem = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only warehouse, item number and description are taken, from positions 1 to 3; position 0 is
    ''' ignored and every other field keeps whatever value it held before, from initialization or an
    ''' earlier fill.
    ''' </summary>
    Public Function FillNew(ByVal pdr As DataRow) As Boolean
        Try
            mstrWarehouseCode = pdr(1)
            mstrItemNumber = pdr(2)
            mstrItemDesc = pdr(3)
            mblnNewItem = True
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a placeholder for an item number with no row: the warehouse comes from the default in
    ''' the shared settings and the description is fixed text, while the other fields keep their
    ''' earlier values.
    ''' </summary>
    Public Function FillNew(ByVal pstrItemNum As String) As Boolean
        Try
            mstrWarehouseCode = ObjSettings.StrDefaultWarehouse
            mstrItemNumber = pstrItemNum
            mstrItemDesc = "New Item Not in File"
            mblnNewItem = True
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Private fields of the source are read directly, which the language allows within the same
    ''' class; item number and description go through the public properties, which return the same
    ''' fields.
    ''' </summary>
    Public Function Copy(ByVal pobjSrcItem As ClsDEPItem) As Boolean
        Try
            ' A Nothing source throws here, before any field changes, so the target stays as it
            ' was and False is returned.
            mstrTopic = pobjSrcItem.mstrTopic
            mstrWarehouseCode = pobjSrcItem.mstrWarehouseCode
            mstrItemNumber = pobjSrcItem.StrItemNum
            mstrItemDesc = pobjSrcItem.StrItemDesc
            mstrUM1 = pobjSrcItem.mstrUM1
            mstrUM2 = pobjSrcItem.mstrUM2
            mstrUM3 = pobjSrcItem.mstrUM3
            mstrUM4 = pobjSrcItem.mstrUM4
            mstrU1ss = pobjSrcItem.mstrU1ss
            mstrU2ss = pobjSrcItem.mstrU2ss
            mstrU3ss = pobjSrcItem.mstrU3ss
            mstrU4ss = pobjSrcItem.mstrU4ss
            mstrQM1 = pobjSrcItem.mstrQM1
            mstrQM2 = pobjSrcItem.mstrQM2
            mstrQM3 = pobjSrcItem.mstrQM3
            mstrQM4 = pobjSrcItem.mstrQM4
            mstrUPC1 = pobjSrcItem.mstrUPC1
            mstrUPC2 = pobjSrcItem.mstrUPC2
            mstrUPC3 = pobjSrcItem.mstrUPC3
            mstrUPC4 = pobjSrcItem.mstrUPC4
            mstrRtlPakDesc = pobjSrcItem.mstrRtlPakDesc
            mstrGuaranteedReturn = pobjSrcItem.mstrGuaranteedReturn
            mstrSubItem = pobjSrcItem.mstrSubItem
            mstrQOH1 = pobjSrcItem.mstrQOH1
            mstrQOH2 = pobjSrcItem.mstrQOH2
            mstrQOH3 = pobjSrcItem.mstrQOH3
            mstrQOH4 = pobjSrcItem.mstrQOH4
            mstrItemStatus = pobjSrcItem.mstrItemStatus
            mstrStdSell = pobjSrcItem.mstrStdSell
            ' The extended fields and the layout flag are taken from the source as they stand, so
            ' a copy of a 29-column item also carries "0" values and a False flag.
            Try
                'Filling these up here to prevent a nullpointer
                mstrQOHSSU = pobjSrcItem.mstrQOHSSU
                mstrCatNo = pobjSrcItem.mstrCatNo
                mstrSCNo = pobjSrcItem.mstrSCNo
                mstrPCNo = pobjSrcItem.mstrPCNo
                mstrBrand = pobjSrcItem.mstrBrand
                mstrPHNo = pobjSrcItem.mstrPHNo
                mblnUseVersion2 = pobjSrcItem.mblnUseVersion2
            Catch ex As Exception
                mblnUseVersion2 = False
                mstrQOHSSU = 0
                mstrCatNo = 0
                mstrSCNo = 0
                mstrPCNo = 0
                mstrBrand = 0
                mstrPHNo = 0
            End Try
            ' The copy is always marked as not new, even when the source came from FillNew; the
            ' source's StrError is not carried over.
            mblnNewItem = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
