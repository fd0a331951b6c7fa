''' <summary>
''' Holds rows read from a fixed-width text file in a four-column DataTable and hands them out by
''' index, as filtered row arrays or as item objects. The table is filled lazily: reading Dt, or
''' calling Item on an empty table, triggers a load of the default file. Set ObjSelItems and
''' mstrCustNum before any load, because the price column is looked up through them while rows are
''' read.
''' </summary>
Public Class ClsDEBatches
    Private mstrError As String = ""
    Private mstrMessage As String = ""

    ''' <summary>
    ''' Default file loaded by the Dt getter and by Item when the table is still empty.
    ''' </summary>
    Private mstrFilename As String = "99999901.LBL"
    Private mdt As DataTable
    ''' <summary>
    ''' Result of the last successful Filter; stays Nothing until Filter succeeds at least once.
    ''' </summary>
    Private mdrFilteredRows() As DataRow
    Private mobjSelItems As ClsDEPSelItems
    ''' <summary>
    ''' First part of the price lookup key used during loading, so it has to be assigned before the
    ''' file is read.
    ''' </summary>
    Public mstrCustNum As String = ""

    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property
    Public Property StrMessage As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property
    Public Property ObjSelItems As ClsDEPSelItems
        Get
            Return mobjSelItems
        End Get
        Set(value As ClsDEPSelItems)
            mobjSelItems = value
        End Set
    End Property
    ''' <summary>
    ''' On first read the getter creates the table and loads the default file, so reading Dt can
    ''' cause file I/O. A failed load is only recorded in StrError, and the caller still gets the
    ''' table, possibly empty.
    ''' </summary>
    Public Property Dt() As DataTable
        Get
            If mdt Is Nothing Then
                mdt = New DataTable
                Load(mstrFilename)
            End If
            Return mdt
        End Get
        Set(ByVal Value As DataTable)
            mdt = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads mdt directly rather than through Dt, so no load is triggered. Before any table exists
    ''' the resulting exception is caught, and the count is 0 with the message left in StrError.
    ''' </summary>
    Public ReadOnly Property IntCount() As Integer
        Get
            Try
                Return mdt.Rows.Count
            Catch ex As Exception
                mstrError = ex.Message
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' An empty expression makes DataTable.Select return every row, and an empty sort string keeps
    ''' the default order. If the expression is invalid or the table does not exist yet, the call
    ''' returns False and the previous filtered rows stay in place.
    ''' </summary>
    Public Function Filter(ByVal pstrSelect As String) As Boolean
        Try
            mdrFilteredRows = mdt.Select(pstrSelect, "")

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Public ReadOnly Property ObjFilteredRows() As DataRow()
        Get
            ' Defaults to an unfiltered selection on first access; if that fails because no table
            ' exists, Nothing is returned.
            If mdrFilteredRows Is Nothing Then
                Filter("")
            End If
            Return mdrFilteredRows
        End Get
    End Property

    ''' <summary>
    ''' Reads the file only when the table holds no rows, so repeated calls do not add duplicate
    ''' rows. A failure inside InternalLoad is rethrown with its own message, so StrError ends up
    ''' with that same text and the result is False.
    ''' </summary>
    Public Function Load(pstrFilename As String) As Boolean
        Try
            If mdt Is Nothing Then
                mdt = New DataTable
            End If

            If mdt.Rows.Count = 0 Then
                If Not InternalLoad(pstrFilename) Then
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
    ''' Loads the default file when the table is empty, then copies the row at the given zero-based
    ''' position into a new item. An out-of-range index, or a failed load, gives an empty item
    ''' instead of an exception, with the reason left in StrError.
    ''' </summary>
    Public Function Item(pintIndex As Integer) As ClsDEPItem
        Try
            Dim objItem As New ClsDEPItem
            Dim dr As DataRow

            If mdt Is Nothing Then
                mdt = New DataTable
            End If

            If mdt.Rows.Count = 0 Then
                Load(mstrFilename)
            End If

            dr = mdt.Rows(pintIndex)
            objItem.Fill(dr)

            Return objItem
        Catch ex As Exception
            mstrError = ex.Message
            Return New ClsDEPItem
        End Try
    End Function

    ''' <summary>
    ''' Adds the four columns only when the table has none yet, naming them from strBDTColumn(0)
    ''' through strBDTColumn(3). Because DataColumnCollection.Add(name) is used, each column has the
    ''' default String type. Errors from the column step and the file step get different prefixes,
    ''' so StrError shows which stage failed.
    ''' </summary>
    Private Function InternalLoad(pstrFilename As String) As Boolean
        Try
            If mdt.Columns.Count = 0 Then
                For lp As Integer = 0 To 3
                    mdt.Columns.Add(strBDTColumn(lp))
                Next
            End If
        Catch ex As Exception
            mstrError = "Error: InternalLoad - problem with columns. " & ex.Message
            Return False
        End Try

        Try
            If Not InternalLoadFromFile(pstrFilename) Then
                Return False
            End If
        Catch ex As Exception
            mstrError = "Error: InternalLoad - problem with Item.DAT file. " & ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Each line is cut into four consecutive fixed-width fields, with widths taken from
    ''' strBDTColumnLength. Each field starts where the previous one ended: with widths 1 and 6,
    ''' field 1 would start at offset 1 and field 2 at offset 7.
    ''' </summary>
    Private Function InternalLoadFromFile(pstrPathFile As String) As Boolean
        Try
            Dim objStreamReader As System.IO.StreamReader
            Dim strLine As String = ""
            Dim intStr As Integer = 0
            Dim strValue As String = ""
            Dim intLgth As Integer = 0
            Dim intCnt As Integer = 0
            Dim strItemNum As String = ""

            objStreamReader = IO.File.OpenText(pstrPathFile)
            ' Peek returning -1 means end of file, so every remaining line is read once.
            Do While objStreamReader.Peek() <> -1
                Dim dr As DataRow
                ' Rows are created through Dt, which already exists at this point because Load
                ' created the table.
                dr = Dt.NewRow

                intStr = 0
                strLine = objStreamReader.ReadLine()

                For lp As Integer = 0 To 3
                    Try
                        Select Case lp
                            Case Is = 0
                                Try
                                    intLgth = Val(strBDTColumnLength(lp))
                                    strValue = strLine.Substring(intStr, intLgth)
                                    dr(lp) = strValue.PadLeft(intLgth)
                                    ' Only lines whose first field equals "I" are kept. Any other
                                    ' line moves on to the next line before the row is added.
                                    If dr(lp) <> "I" Then
                                        Continue Do
                                    End If
                                Catch ex As Exception
                                    ' A line too short for even the first field stops reading the
                                    ' rest of the file, although the rows read so far are kept and
                                    ' the method still returns True.
                                    Exit Do
                                End Try
                            Case Is = 1
                                Try
                                    intStr = intStr + intLgth
                                    intLgth = Val(strBDTColumnLength(lp))
                                    strValue = strLine.Substring(intStr, intLgth)
                                    dr(lp) = strValue.PadLeft(intLgth)
                                Catch ex As Exception
                                    ' A missing or short field stores "?" padded to the column
                                    ' width: with width 6 this gives five spaces followed by "?".
                                    ' That line is still added.
                                    strValue = "?"
                                    dr(lp) = strValue.PadLeft(intLgth)
                                End Try
                                ' Saved for the price lookup in column 3 of the same line.
                                strItemNum = dr(lp)
                            Case Else
                                Try
                                    intStr = intStr + intLgth
                                    intLgth = Val(strBDTColumnLength(lp))
                                    strValue = strLine.Substring(intStr, intLgth)
                                    dr(lp) = strValue.PadLeft(intLgth)
                                Catch ex As Exception
                                    strValue = "?"
                                    dr(lp) = strValue.PadLeft(intLgth)
                                End Try

                                If lp = 3 Then
                                    ' Column 3 is replaced by a lookup keyed as customer number,
                                    ' comma, item number, for example "C1,12345". If the lookup
                                    ' throws, the handler below keeps the text read from the file
                                    ' for that column.
                                    dr(lp) = mobjSelItems.GetRegularPrice(mstrCustNum & "," & strItemNum, 0)
                                End If
                        End Select

                    Catch ex As Exception
                        ' Errors in a single field only record the message and do not reject the
                        ' line or make the load fail.
                        mstrError = ex.Message
                    End Try
                Next
                Dt.Rows.Add(dr)
                intCnt = intCnt + 1
            Loop
            objStreamReader.Close()

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class

''' <summary>
''' Label data for one row: topic, item number, description and price, read by position from columns
''' 0 to 3. These are the four columns ClsDEBatches loads.
''' </summary>
Public Class ClsDEBatch
    Private mstrError As String = ""
    Private mstrTopic As String = strNull
    Private mstrItemNumber As String = strNull
    Private mstrRtlPakDesc As String = strNull
    Private mstrPrice As String = strNull
    ''' <summary>
    ''' Tells rows filled by FillNew (True) apart from rows filled by Fill or Copy (False).
    ''' </summary>
    Private mblnNewItem As Boolean = False

    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property
    Public ReadOnly Property StrTopic As String
        Get
            Return mstrTopic
        End Get
    End Property
    Public ReadOnly Property StrItemNum As String
        Get
            Return mstrItemNumber
        End Get
    End Property
    Public ReadOnly Property StrRtlPakDesc As String
        Get
            Return mstrRtlPakDesc
        End Get
    End Property
    Public ReadOnly Property StrPrice As String
        Get
            Return mstrPrice
        End Get
    End Property
    Public Property BlnNewItem As Boolean
        Get
            Return mblnNewItem
        End Get
        Set(value As Boolean)
            mblnNewItem = value
        End Set
    End Property

    ''' <summary>
    ''' Each value is converted implicitly to String. A DBNull or missing column raises an
    ''' exception, which leaves the fields assigned before it changed and returns False.
    ''' </summary>
    Public Function Fill(pdr As DataRow) As Boolean
        Try
            ' label data
            mstrTopic = pdr.Item(0)
            mstrItemNumber = pdr.Item(1)
            mstrRtlPakDesc = pdr.Item(2)
            mstrPrice = pdr.Item(3)
            mblnNewItem = False

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as Fill, except that the item is marked as new.
    ''' </summary>
    Public Function FillNew(pdr As DataRow) As Boolean
        Try
            ' label data
            mstrTopic = pdr.Item(0)
            mstrItemNumber = pdr.Item(1)
            mstrRtlPakDesc = pdr.Item(2)
            mstrPrice = pdr.Item(3)
            mblnNewItem = True

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the source's private fields directly, which is allowed because it is the same class.
    ''' The new-item flag is always reset to False rather than copied. A Nothing source is caught
    ''' and reported through StrError.
    ''' </summary>
    Public Function Copy(pobjSrc As ClsDEBatch) As Boolean
        Try
            mstrTopic = pobjSrc.mstrTopic
            mstrItemNumber = pobjSrc.StrItemNum
            mstrRtlPakDesc = pobjSrc.mstrRtlPakDesc
            mstrPrice = pobjSrc.mstrPrice
            mblnNewItem = False

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class

''' <summary>
''' Classification data for an item, filled one pair at a time from rows where column 1 holds a
''' topic code and columns 3 and 4 hold a number and a description. Each Fill method touches only
''' its own pair and the topic, so one instance can build up several classifications over successive
''' calls.
''' </summary>
Public Class ClsDEPClass
    Private mstrError As String = ""
    Private mstrTopic As String = modDEPGlobals.StrNull
    Private mstrCatNo As String = modDEPGlobals.StrNull
    Private mstrCategory As String = modDEPGlobals.StrNull
    Private mstrSCNo As String = modDEPGlobals.StrNull
    Private mstrSalesClass As String = modDEPGlobals.StrNull
    Private mstrPCNo As String = modDEPGlobals.StrNull
    Private mstrProductClass As String = modDEPGlobals.StrNull
    Private mstrBrand As String = modDEPGlobals.StrNull
    Private mstrBrandDesc As String = modDEPGlobals.StrNull
    Private mstrPHNo As String = modDEPGlobals.StrNull
    Private mstrProductHeading As String = modDEPGlobals.StrNull

    Public Property StrError As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property
    Public ReadOnly Property StrTopic As String
        Get
            Return mstrTopic
        End Get
    End Property
    Public ReadOnly Property StrCatNo As String
        Get
            Return mstrCatNo
        End Get
    End Property
    Public ReadOnly Property StrCategory As String
        Get
            Return mstrCategory
        End Get
    End Property
    Public ReadOnly Property StrSCNo As String
        Get
            Return mstrSCNo
        End Get
    End Property
    Public ReadOnly Property StrSalesClass As String
        Get
            Return mstrSalesClass
        End Get
    End Property
    Public ReadOnly Property StrPCNo As String
        Get
            Return mstrPCNo
        End Get
    End Property
    Public ReadOnly Property StrProductClass As String
        Get
            Return mstrProductClass
        End Get
    End Property
    Public ReadOnly Property StrBrand As String
        Get
            Return mstrBrand
        End Get
    End Property
    Public ReadOnly Property StrBrandDesc As String
        Get
            Return mstrBrandDesc
        End Get
    End Property
    Public ReadOnly Property StrPHNo As String
        Get
            Return mstrPHNo
        End Get
    End Property
    Public ReadOnly Property StrProductHeading As String
        Get
            Return mstrProductHeading
        End Get
    End Property

    ''' <summary>
    ''' Only the "IC" topic code fills the category pair. Any other code clears the pair to empty
    ''' strings, not to StrNull, while the topic is still overwritten.
    ''' </summary>
    Public Function FillCategory(pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr(1)
            If mstrTopic = "IC" Then
                mstrCatNo = pdr(3)
                mstrCategory = pdr(4)
            Else
                mstrCatNo = ""
                mstrCategory = ""
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as FillCategory, keyed on the "SC" topic code.
    ''' </summary>
    Public Function FillSC(pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr(1)
            If mstrTopic = "SC" Then
                mstrSCNo = pdr(3)
                mstrSalesClass = pdr(4)
            Else
                mstrSCNo = ""
                mstrSalesClass = ""
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as FillCategory, keyed on the "PC" topic code.
    ''' </summary>
    Public Function FillPC(pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr(1)
            If mstrTopic = "PC" Then
                mstrPCNo = pdr(3)
                mstrProductClass = pdr(4)
            Else
                mstrPCNo = ""
                mstrProductClass = ""
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as FillCategory, keyed on the "BR" topic code.
    ''' </summary>
    Public Function FillBrand(pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr(1)
            If mstrTopic = "BR" Then
                mstrBrand = pdr(3)
                mstrBrandDesc = pdr(4)
            Else
                mstrBrand = ""
                mstrBrandDesc = ""
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as FillCategory, keyed on the "IH" topic code.
    ''' </summary>
    Public Function FillPH(pdr As DataRow) As Boolean
        Try
            mstrTopic = pdr(1)
            If mstrTopic = "IH" Then
                mstrPHNo = pdr(3)
                mstrProductHeading = pdr(4)
            Else
                mstrPHNo = ""
                mstrProductHeading = ""
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class
