Imports System.IO
Imports PdfSharp.Drawing

''' <summary>
''' Maintenance > Labels: shelf labels for an order's lines. The user picks a label sheet, a label
''' version (layout) of that sheet, a customer and one of the customer's orders; the order's lines
''' are listed and the selected ones (all, after loading) print one label each, across then down
''' the sheet, to the label PDF (ObjSettings.StrPDFLabel).
''' Combo entries read "ID:Name"; the ID is the text before the first ":".
''' </summary>
Public Class diaDEPLabels
    Private mstrError As String = ""
    Private mblnLoading As Boolean = False
    Protected MobjLabelVersions As ClsSELTAVOLabelVersions
    ''' <summary>
    ''' The customer and order whose lines are listed. Set before the form loads, they preselect
    ''' that order.
    ''' </summary>
    Protected mstrCustNum As String = ""
    Protected mstrOrderID As String = ""

    Private Const mstrLabelType As String = "RSL"

    ''' <summary>
    ''' A blank message leaves lblMessage unchanged. With pintColor &gt; 0 the text gets an
    ''' "Error : " prefix and shows in red.
    ''' </summary>
    Protected Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.ForeColor = Drawing.Color.Red
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.ForeColor = Drawing.Color.Black
            lblMessage.Text = pstrMessage
        End If
    End Sub

    Private Sub DiaDEPLabels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim objControl As New ClsSELTAVOControls(Me)
            lblMessage.Text = ""
            MobjLabelVersions = New ClsSELTAVOLabelVersions

            ' Creates the label tables with the stock sheets and versions the first time.
            If ObjSettings.ObjDatabase.InitLabelSheetsAndVersions() = False Then Throw New Exception(ObjSettings.ObjDatabase.StrError)

            mblnLoading = True
            LoadSheets()
            LoadCustomers()
            mblnLoading = False
            LoadVersions()
            LoadOrders()

        Catch ex As Exception
            mblnLoading = False
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

#Region "Lists"
    Private Shared Function IDOf(ByVal pstrIDName As String) As String
        Return pstrIDName.Split(":"c)(0).Trim
    End Function

    ''' <summary>
    ''' Fills a combo with the first column of each row and selects the entry whose ID is
    ''' pstrSelectID, else the first one.
    ''' </summary>
    Private Sub FillCombo(ByVal pcbo As ComboBox, ByVal pdt As DataTable, Optional ByVal pstrSelectID As String = "")
        pcbo.Items.Clear()
        For Each dr As DataRow In pdt.Rows
            pcbo.Items.Add(dr(0).ToString)
            If pstrSelectID.Length > 0 AndAlso IDOf(dr(0).ToString) = pstrSelectID Then pcbo.SelectedIndex = pcbo.Items.Count - 1
        Next
        If pcbo.SelectedIndex < 0 AndAlso pcbo.Items.Count > 0 Then pcbo.SelectedIndex = 0
    End Sub

    Private Function LoadSheets() As Boolean
        Try
            Dim dt As New DataTable
            Using sqlconn As New SQLite.SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                sqlconn.Open()
                Using sqlcomm As SQLite.SQLiteCommand = sqlconn.CreateCommand
                    sqlcomm.CommandText = "SELECT (SheetID || ':' || Name) as IDName FROM LabelSheets ORDER BY SheetID"
                    dt.Load(sqlcomm.ExecuteReader())
                End Using
            End Using
            FillCombo(cboSheets, dt)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The versions of the selected sheet.
    ''' </summary>
    Private Function LoadVersions() As Boolean
        Try
            cboVersions.Items.Clear()
            If cboSheets.SelectedIndex < 0 Then Return False
            If Not MobjLabelVersions.LoadLabelVersionsFromDB(CInt(IDOf(cboSheets.Text)), mstrLabelType) Then Throw New Exception(MobjLabelVersions.StrError)
            FillCombo(cboVersions, MobjLabelVersions.DtLabelVersions)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The customers with prices; a preset customer (mstrCustNum) is selected.
    ''' </summary>
    Private Function LoadCustomers() As Boolean
        Try
            Dim dt As DataTable = Nothing
            If Not MobjLabelVersions.LoadCustomersDTFromDB(dt, True) Then Throw New Exception(MobjLabelVersions.StrError)
            FillCombo(cboCustomers, dt, mstrCustNum.Trim)
            If mstrCustNum.Trim.Length = 0 AndAlso cboCustomers.SelectedIndex >= 0 Then mstrCustNum = IDOf(cboCustomers.Text)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The orders of mstrCustNum, newest first; mstrOrderID is selected when listed, else the
    ''' newest order. Then the lines of that order.
    ''' </summary>
    Private Function LoadOrders() As Boolean
        Try
            Dim dt As DataTable = Nothing
            If Not MobjLabelVersions.LoadCustSOsDTFromDB(dt, mstrCustNum) Then Throw New Exception(MobjLabelVersions.StrError)
            mblnLoading = True
            cboOrders.Items.Clear()
            For Each dr As DataRow In dt.Rows
                cboOrders.Items.Add(dr("OrderID").ToString)
            Next
            If cboOrders.Items.IndexOf(mstrOrderID) >= 0 Then
                cboOrders.SelectedIndex = cboOrders.Items.IndexOf(mstrOrderID)
            ElseIf cboOrders.Items.Count > 0 Then
                cboOrders.SelectedIndex = 0
                mstrOrderID = cboOrders.Text
            Else
                mstrOrderID = ""
            End If
            mblnLoading = False
            Return LoadLines()
        Catch ex As Exception
            mblnLoading = False
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One row per line of the order (DtRetailData).
    ''' </summary>
    Private Function LoadLines() As Boolean
        Try
            dgLines.DataSource = Nothing
            If mstrOrderID.Trim.Length = 0 Then Return False
            If Not MobjLabelVersions.ImportSOLinesFromDB(mstrCustNum, mstrOrderID) Then
                StrMessage("Order " & mstrOrderID & " has no lines. " & MobjLabelVersions.StrError, 0)
                Return False
            End If
            dgLines.DataSource = MobjLabelVersions.DtRetailData
            StrMessage("Order " & mstrOrderID & ": " & MobjLabelVersions.DtRetailData.Rows.Count & " lines", 0)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every line is selected once the grid shows the order's lines, and again when the form first
    ''' shows (showing the grid selects its first cell only).
    ''' </summary>
    Private Sub DgLines_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgLines.DataBindingComplete
        dgLines.SelectAll()
    End Sub

    Private Sub DiaDEPLabels_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        dgLines.SelectAll()
    End Sub

    Private Sub CboSheets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSheets.SelectedIndexChanged
        If mblnLoading Then Exit Sub
        LoadVersions()
    End Sub

    Private Sub CboCustomers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCustomers.SelectedIndexChanged
        If mblnLoading Then Exit Sub
        mstrCustNum = IDOf(cboCustomers.Text)
        mstrOrderID = ""
        LoadOrders()
    End Sub

    Private Sub CboOrders_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOrders.SelectedIndexChanged
        If mblnLoading Then Exit Sub
        mstrOrderID = cboOrders.Text
        LoadLines()
    End Sub
#End Region

#Region "Print"
    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        PrintLabels()
    End Sub

    ''' <summary>
    ''' Loads the chosen version, its sheet and its fields into MobjLabelVersions.
    ''' </summary>
    Protected Function LoadVersion() As Boolean
        If cboVersions.SelectedIndex < 0 Then Throw New Exception("Select a label version.")
        Dim lintVersionID As Integer = CInt(IDOf(cboVersions.Text))
        If Not MobjLabelVersions.LoadVersionFromDB(lintVersionID) Then Throw New Exception("Could not load label version " & lintVersionID & ". " & MobjLabelVersions.StrError)
        If Not MobjLabelVersions.LoadVersionDataFromDB(lintVersionID) Then Throw New Exception("Label version " & lintVersionID & " has no fields. " & MobjLabelVersions.StrError)
        Return True
    End Function

    ''' <summary>
    ''' The item rows of the selected lines, in line order.
    ''' </summary>
    Protected Function SelectedLines() As List(Of DataRow)
        Dim lst As New List(Of DataRow)
        For Each row As DataGridViewRow In dgLines.Rows
            If row.Selected Then lst.Add(CType(row.DataBoundItem, DataRowView).Row)
        Next
        If lst.Count = 0 Then Throw New Exception("Select the lines to print.")
        Return lst
    End Function

    ''' <summary>
    ''' Lays one label per selected line on the sheet, a new page when the sheet is full, and saves
    ''' the PDF to StrPDFLabel. ExportToPDF opens the saved file; when that fails the file is still
    ''' there, and the message says so.
    ''' </summary>
    Protected Overridable Function PrintLabels() As Boolean
        Try
            LoadVersion()
            Dim lstLines As List(Of DataRow) = SelectedLines()
            Dim objSheet As ClsSELTAVOLabelSheet = MobjLabelVersions.ObjLabelSheet
            Dim lintPerPage As Integer = objSheet.IntRows * objSheet.IntCols
            Dim lintPage As Integer = 1
            Dim lintPos As Integer = 0
            Dim lstrPDF As String = ObjSettings.StrPDFLabel

            ' A new document each time.
            ObjSettings.ObjPDF = New ClsPDFSharp
            ObjSettings.ObjPDFData = New ClsPDFData2

            For Each dr As DataRow In lstLines
                If lintPos >= lintPerPage Then
                    lintPage = ObjSettings.ObjPDFData.NewPage()
                    lintPos = 0
                End If
                ' Label origin in points (72 to the inch): across the row first, then down.
                Dim sngX As Single = (objSheet.SngMarLeft + (lintPos Mod objSheet.IntCols) * (objSheet.SngLabWidth + objSheet.SngColSpace)) * 72
                Dim sngY As Single = (objSheet.SngMarTop + (lintPos \ objSheet.IntCols) * (objSheet.SngLabHeight + objSheet.SngRowSpace)) * 72
                If Not PrintLabel(dr, lintPage, sngX, sngY) Then Throw New Exception(mstrError)
                lintPos += 1
            Next

            If File.Exists(lstrPDF) Then File.Delete(lstrPDF)
            If ObjSettings.ExportToPDF(lstrPDF) Then
                StrMessage(lstLines.Count & " labels printed to " & lstrPDF, 0)
            ElseIf File.Exists(lstrPDF) Then
                StrMessage(lstLines.Count & " labels printed to " & lstrPDF & " (it could not be opened: " & ObjSettings.StrError & ")", 0)
            Else
                Throw New Exception(ObjSettings.StrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one label's fields (the version's LabelVersionData rows) to ObjSettings.ObjPDFData,
    ''' each at its XPos/YPos from the label origin given.
    ''' </summary>
    Private Function PrintLabel(ByVal pdr As DataRow, ByVal pintPage As Integer, ByVal psngX As Single, ByVal psngY As Single) As Boolean
        Try
            For Each fld As DataRow In MobjLabelVersions.DtVersionData.Rows
                Dim lstrField As String = fld("Field").ToString
                Dim sngX As Single = psngX + CSng(fld("XPos"))
                Dim sngY As Single = psngY + CSng(fld("YPos"))
                Dim sngW As Single = CSng(fld("Width"))
                Dim sngH As Single = CSng(fld("Height"))

                If Not ObjSettings.SetFont(fld("Font").ToString, CInt(fld("FontSize")), fld("Bold").ToString = "Y") Then Throw New Exception(ObjSettings.StrError)
                ObjSettings.SetBrush(New XSolidBrush(XColor.FromArgb(Drawing.Color.FromName(fld("FontColor").ToString).ToArgb)))

                Select Case lstrField
                    Case "Item#-CDREAN8"
                        PrintBars(EANBars(ItemEight(pdr)), pintPage, sngX, sngY, sngH)
                    Case "UPC#-SSU-UPCA"
                        PrintBars(EANBars(UPCTwelve(SSUUPC(pdr))), pintPage, sngX, sngY, sngH)
                    Case "Item#-3OF9"
                        PrintBars(Code39Bars(Col(pdr, "ItemNum")), pintPage, sngX, sngY, sngH)
                    Case "Item#-MSIPlessey"
                        PrintBars(MSIBars(Col(pdr, "ItemNum")), pintPage, sngX, sngY, sngH)
                    Case "Graphic-UPC1"
                        PrintGraphic(Col(pdr, "UPC1") & ".jpg", pintPage, sngX, sngY)
                    Case Else
                        If lstrField.StartsWith("Graphic:") Then
                            PrintGraphic(lstrField.Substring(8), pintPage, sngX, sngY)
                        Else
                            ObjSettings.SetText(FieldText(lstrField, pdr), pintPage, sngX, sngY, sngW, sngH, fld("Align").ToString)
                        End If
                End Select
            Next
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws a bar pattern ("1" bar, "0" space), one point per module, as 1-point lines.
    ''' </summary>
    Private Sub PrintBars(ByVal pstrBars As String, ByVal pintPage As Integer, ByVal psngX As Single, ByVal psngY As Single, ByVal psngHeight As Single)
        For intModule As Integer = 0 To pstrBars.Length - 1
            If pstrBars(intModule) = "1"c Then
                ObjSettings.SetLine(pintPage, psngX + intModule + 0.5!, psngY, psngX + intModule + 0.5!, psngY + psngHeight)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A picture from the label sheets folder (StrLabelSheetPath), at its own size; nothing when
    ''' the file is not there.
    ''' </summary>
    Private Sub PrintGraphic(ByVal pstrFile As String, ByVal pintPage As Integer, ByVal psngX As Single, ByVal psngY As Single)
        Dim lstrPathFile As String = ObjSettings.StrLabelSheetPath & gstrPathSep & pstrFile
        If File.Exists(lstrPathFile) Then ObjSettings.SetImage(XImage.FromFile(lstrPathFile), pintPage, psngX, psngY)
    End Sub
#End Region

#Region "Field values"
    Protected Shared Function Col(ByVal pdr As DataRow, ByVal pstrColumn As String) As String
        Return pdr(pstrColumn).ToString.Trim
    End Function

    ''' <summary>
    ''' The 8-digit item code: the 6-digit item number, "0" and the EAN-8 check digit; e.g. item
    ''' 001413 gives 00141307.
    ''' </summary>
    Protected Shared Function ItemEight(ByVal pdr As DataRow) As String
        Dim lstrCode As String = Col(pdr, "ItemNum").PadLeft(6, "0"c) & "0"
        Return lstrCode & CheckDigit(lstrCode)
    End Function

    ''' <summary>
    ''' The UPC of the item's standard selling unit (StdSell 1 to 4).
    ''' </summary>
    Protected Shared Function SSUUPC(ByVal pdr As DataRow) As String
        Select Case Col(pdr, "StdSell")
            Case "2", "3", "4"
                Return Col(pdr, "UPC" & Col(pdr, "StdSell"))
            Case Else
                Return Col(pdr, "UPC1")
        End Select
    End Function

    ''' <summary>
    ''' A UPC as its 12 digits: the 11 digits before a code's check digit (a shorter code padded to 11)
    ''' and their check digit; e.g. 10070123001014 gives 070123001017.
    ''' </summary>
    Protected Shared Function UPCTwelve(ByVal pstrUPC As String) As String
        Dim lstrDigits As String = New String(pstrUPC.Where(Function(c) Char.IsDigit(c)).ToArray)
        If lstrDigits.Length >= 12 Then lstrDigits = lstrDigits.Substring(lstrDigits.Length - 12, 11)
        lstrDigits = lstrDigits.PadLeft(11, "0"c)
        Return lstrDigits & CheckDigit(lstrDigits)
    End Function

    ''' <summary>
    ''' The EAN/UPC check digit: from the right, digits weighted 3, 1, 3, 1...
    ''' </summary>
    Private Shared Function CheckDigit(ByVal pstrDigits As String) As String
        Dim lintSum As Integer = 0
        For intPos As Integer = 0 To pstrDigits.Length - 1
            Dim lintDigit As Integer = CInt(Val(pstrDigits(pstrDigits.Length - 1 - intPos)))
            lintSum += If(intPos Mod 2 = 0, 3 * lintDigit, lintDigit)
        Next
        Return ((10 - (lintSum Mod 10)) Mod 10).ToString
    End Function

    ''' <summary>
    ''' The text a layout field prints for an item row (one DtRetailData row).
    ''' </summary>
    Protected Shared Function FieldText(ByVal pstrField As String, ByVal pdr As DataRow) As String
        Select Case pstrField
            Case "Item Description"
                Return Col(pdr, "Item")
            Case "Item Number", "Item#-3OF9", "Item#-MSIPlessey"
                Return Col(pdr, "ItemNum")
            Case "Item#-AllEight", "Item#-CDREAN8"
                Return ItemEight(pdr)
            Case "Item#-FirstFour"
                Return ItemEight(pdr).Substring(0, 4)
            Case "Item#-LastFour"
                Return ItemEight(pdr).Substring(4, 4)
            Case "Retail Price"
                Return Format(Val(Col(pdr, "Retail")), "0.00")
            Case "Retail Price-$"
                Return Format(Val(Col(pdr, "Retail")), "$0.00")
            Case "Retail Price-X0"
                ' No retail price prints nothing in place of 0.00.
                If Val(Col(pdr, "Retail")) = 0 Then Return ""
                Return Format(Val(Col(pdr, "Retail")), "0.00")
            Case "Retail Pack Description", "RtlPak"
                Return Col(pdr, "RtlPakDesc")
            Case "UPC-Unit1"
                Return Col(pdr, "UPC1")
            Case "UPC2"
                Return Col(pdr, "UPC2")
            Case "UPC#-AllTwelve"
                Return UPCTwelve(Col(pdr, "UPC1"))
            Case "UPC#-SSU-UPCA", "UPC#-SSU-AllTwelve"
                Return UPCTwelve(SSUUPC(pdr))
            Case "UM-Unit1"
                Return Col(pdr, "UM1")
            Case "UM-Unit2", "UM2"
                Return Col(pdr, "UM2")
            Case "QM-Unit2"
                Return Col(pdr, "QM2")
            Case "U2Price"
                Return Format(Val(Col(pdr, "U2Price")), "0.00")
            Case "Class"
                Return Col(pdr, "Class")
            Case "Print Date"
                Return Today.ToString("MM/dd/yy")
            Case "Print Date-MM/YY"
                Return Today.ToString("MM/yy")
            Case "Guaranteed Return"
                If Col(pdr, "GRet") = "Y" Then Return "GR"
                Return ""
            Case Else
                ' "User:<text>" prints the text as given.
                If pstrField.StartsWith("User:") Then Return pstrField.Substring(5)
                Return ""
        End Select
    End Function
#End Region

#Region "Bar codes"
    ' EAN/UPC left-hand (odd parity) digit patterns; the right-hand ones are their complements.
    Private Shared ReadOnly mstrEANLeft() As String = {"0001101", "0011001", "0010011", "0111101", "0100011", "0110001", "0101111", "0111011", "0110111", "0001011"}
    ' Code 39 digits and the "*" start/stop: nine elements, bar first, "1" wide.
    Private Shared ReadOnly mstrCode39() As String = {"000110100", "100100001", "001100001", "101100000", "000110001", "100110000", "001110000", "000100101", "100100100", "001100100"}
    Private Const mstrCode39Star As String = "010010100"

    ''' <summary>
    ''' EAN-8 (8 digits) or UPC-A (12 digits): guard, left half, centre guard, right half, guard.
    ''' </summary>
    Private Shared Function EANBars(ByVal pstrDigits As String) As String
        Dim lintHalf As Integer = pstrDigits.Length \ 2
        Dim lstrBars As String = "101"
        For intPos As Integer = 0 To pstrDigits.Length - 1
            If intPos = lintHalf Then lstrBars &= "01010"
            Dim lstrLeft As String = mstrEANLeft(CInt(Val(pstrDigits(intPos))))
            If intPos < lintHalf Then
                lstrBars &= lstrLeft
            Else
                lstrBars &= lstrLeft.Replace("0", "x").Replace("1", "0").Replace("x", "1")
            End If
        Next
        Return lstrBars & "101"
    End Function

    ''' <summary>
    ''' Code 39 of a number: narrow 1, wide 2 modules, a narrow gap between characters, inside "*"
    ''' start and stop. Characters other than digits are left out.
    ''' </summary>
    Private Shared Function Code39Bars(ByVal pstrDigits As String) As String
        Dim lstChars As New List(Of String) From {mstrCode39Star}
        For Each c As Char In pstrDigits
            If Char.IsDigit(c) Then lstChars.Add(mstrCode39(CInt(Val(c))))
        Next
        lstChars.Add(mstrCode39Star)
        Dim lstrBars As String = ""
        For Each lstrChar As String In lstChars
            If lstrBars.Length > 0 Then lstrBars &= "0"
            For intElement As Integer = 0 To 8
                Dim lstrModule As String = If(intElement Mod 2 = 0, "1", "0")
                lstrBars &= If(lstrChar(intElement) = "1"c, lstrModule & lstrModule, lstrModule)
            Next
        Next
        Return lstrBars
    End Function

    ''' <summary>
    ''' MSI Plessey of a number with its mod 10 check digit: start "110", each bit of each digit
    ''' "110" (1) or "100" (0), stop "1001". Characters other than digits are left out.
    ''' </summary>
    Private Shared Function MSIBars(ByVal pstrDigits As String) As String
        Dim lstrDigits As String = New String(pstrDigits.Where(Function(c) Char.IsDigit(c)).ToArray)
        ' Mod 10 (Luhn): from the right, every other digit doubled.
        Dim lintSum As Integer = 0
        For intPos As Integer = 0 To lstrDigits.Length - 1
            Dim lintDigit As Integer = CInt(Val(lstrDigits(lstrDigits.Length - 1 - intPos)))
            If intPos Mod 2 = 0 Then lintDigit *= 2
            lintSum += (lintDigit \ 10) + (lintDigit Mod 10)
        Next
        lstrDigits &= ((10 - (lintSum Mod 10)) Mod 10).ToString
        Dim lstrBars As String = "110"
        For Each c As Char In lstrDigits
            Dim lstrBits As String = Convert.ToString(CInt(Val(c)), 2).PadLeft(4, "0"c)
            For Each b As Char In lstrBits
                lstrBars &= If(b = "1"c, "110", "100")
            Next
        Next
        Return lstrBars & "1001"
    End Function
#End Region

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
