' Holds the feature-option settings of the settings class, fills Windows Forms ComboBoxes with
' choices, and loads and saves the sheet and version strings through the registry helpers. Most
' properties are plain get/set pairs over the class's m-prefixed fields. Other methods read those
' fields: the order-type list depends on the label, pre-book, retail-inventory and credit flags
' and the label server, and the warehouse list depends on StrWarehouses. Every method wrapped in
' Try reports failure by returning False, and most of them copy the exception text into mstrError.
' The load/save methods and the license and distribution loaders clear mstrMessage first and set
' it again only on success, so a failed call leaves it empty.
Partial Public Class ClsDEPSettings

#Region "    Local Variable Declarations"

    'Order Entry

    'CALRODOR Web Site

    'Company Web Site

    'Reports

    'Product Catalog

    'Price Calculations

    'Multiple Warehouses

    'Software License

    'New DEMA Settings

    'WinSCP

    'DEPA

    'Order Types Changed


#End Region

#Region "    Reasons"

    ''' <summary>
    ''' The item count comes from splitting StrReasons on commas, but each item's text comes from
    ''' the class's default indexer Me(index). For example, "A,B,C" gives three items from Me(0),
    ''' Me(1) and Me(2), and the first one is selected.
    ''' </summary>
    Public Function LoadReasonsCBO(ByRef pcbo As ComboBox) As Boolean

        Try

            pcbo.Items.Clear()
            ' A blank or whitespace-only StrReasons skips this loop and falls to the placeholder
            ' below, because Trim makes it equal "". One of the two branches always runs, so the
            ' box never ends up empty.
            If StrReasons.Trim.Length > 0 Then
                For intIdx As Integer = 0 To StrReasons.Split(","c).Length - 1
                    pcbo.Items.Add(Me(intIdx))
                Next
                pcbo.SelectedIndex = 0
            End If
            If StrReasons.Trim = "" Then
                ' This placeholder is added only when no reasons are configured. It is selected so
                ' the box always has a current item.
                pcbo.Items.Add("M-Add Reasons in INI File")
                pcbo.SelectedIndex = 0
            End If

            LoadReasonsCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadReasonsCBO = False
        End Try

    End Function

#End Region

#Region "    Label Settings"

    Public Property BlnAllowLabels() As Boolean
        Get
            Return mblnAllowLabels
        End Get
        Set(ByVal value As Boolean)
            mblnAllowLabels = value
        End Set
    End Property

    Public Property BlnAllowAutoLabels() As Boolean
        Get
            Return mblnAllowAutoLabels
        End Get
        Set(ByVal value As Boolean)
            mblnAllowAutoLabels = value
        End Set
    End Property

    Public Property BlnLabelPrinting() As Boolean
        Get
            Return mblnLabelPrinting
        End Get
        Set(ByVal value As Boolean)
            mblnLabelPrinting = value
        End Set
    End Property

    Public Property StrLabelExpires() As String
        Get
            Return mstrLabelExpires
        End Get
        Set(ByVal value As String)
            mstrLabelExpires = value
        End Set
    End Property

    Public Property StrLabelServer() As String
        Get
            Return mstrLabelServer
        End Get
        Set(ByVal value As String)
            mstrLabelServer = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when StrLabelExpires exactly equals one of the three fixed strings below.
    ''' Any other value returns False, including an empty string, a value with extra spaces, or a
    ''' value that raises an exception.
    ''' </summary>
    Public Function CheckLabelPrintingValidity() As Boolean

        Try

            If StrLabelExpires = "1131231" Then
                CheckLabelPrintingValidity = True
                Exit Function
            End If
            If StrLabelExpires = "1131221" Then
                CheckLabelPrintingValidity = True
                Exit Function
            End If
            If StrLabelExpires = "1141231" Then
                CheckLabelPrintingValidity = True
                Exit Function
            End If

            CheckLabelPrintingValidity = False

        Catch ex As Exception
            CheckLabelPrintingValidity = False
        End Try

    End Function

#End Region

#Region "    Sheet and Version Settings"

    ''' <summary>
    ''' Reads the sheets value from the registry. mstrSheets is passed in as the fallback and is
    ''' replaced only when a non-empty value comes back, so a missing or empty entry leaves the
    ''' current setting unchanged.
    ''' </summary>
    Public Function LoadSheetSettings() As Boolean

        Try

            Dim strValue As String = ""
            mstrMessage = ""
            ' A False result from the helper is turned into an exception. The catch block then
            ' puts the same text back into mstrError and returns False.
            If Not LoadRegistryValue(mstrRegNmSheets, strValue, mstrSheets, mstrError) Then
                Throw New Exception(mstrError)
            End If
            If strValue <> "" Then
                mstrSheets = strValue
            End If
            mstrMessage = "Settings loaded."

            LoadSheetSettings = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadSheetSettings = False
        End Try

    End Function

    ''' <summary>
    ''' Works like LoadSheetSettings but uses the versions registry name and the mstrVersions field.
    ''' An empty result keeps the current mstrVersions.
    ''' </summary>
    Public Function LoadVersionSettings() As Boolean

        Try

            Dim strValue As String = ""
            mstrMessage = ""
            If Not LoadRegistryValue(mstrRegNmVersions, strValue, mstrVersions, mstrError) Then
                Throw New Exception(mstrError)
            End If
            If strValue <> "" Then
                mstrVersions = strValue
            End If
            mstrMessage = "Settings loaded."

            LoadVersionSettings = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadVersionSettings = False
        End Try

    End Function

    ''' <summary>
    ''' Writes the current mstrSheets under the sheets registry name with the write helper.
    ''' LoadSheetSettings reads the value back under the same name.
    ''' </summary>
    Public Function SaveSheetSettings() As Boolean

        Try

            mstrMessage = ""
            If Not SetRegistryValueWithEncryption(mstrRegNmSheets, mstrSheets, mstrError) Then
                Throw New Exception(mstrError)
            End If
            mstrMessage = "Sheet settings saved."

            SaveSheetSettings = True

        Catch ex As Exception
            mstrError = ex.Message
            SaveSheetSettings = False
        End Try

    End Function

    ''' <summary>
    ''' Mirrors SaveSheetSettings for mstrVersions. The success message is set only after the helper
    ''' reports success.
    ''' </summary>
    Public Function SaveVersionSettings() As Boolean

        Try

            mstrMessage = ""
            If Not SetRegistryValueWithEncryption(mstrRegNmVersions, mstrVersions, mstrError) Then
                Throw New Exception(mstrError)
            End If
            mstrMessage = "Version settings saved."

            SaveVersionSettings = True

        Catch ex As Exception
            mstrError = ex.Message
            SaveVersionSettings = False
        End Try

    End Function

#End Region

#Region "    Order Entry Settings"

    ''' <summary>
    ''' Controls whether LoadOrderTypesCBO offers the "4-Retail Inventory" order type.
    ''' </summary>
    Public Property BlnAllowRetailInv() As Boolean
        Get
            Return mblnAllowRetailInv
        End Get
        Set(ByVal value As Boolean)
            mblnAllowRetailInv = value
        End Set
    End Property

    ''' <summary>
    ''' Controls whether LoadOrderTypesCBO offers the "3-Pre-book" order type.
    ''' </summary>
    Public Property BlnAllowPrebooks() As Boolean
        Get
            Return mblnAllowPrebooks
        End Get
        Set(ByVal value As Boolean)
            mblnAllowPrebooks = value
        End Set
    End Property

    Public Property BlnAllowRoutes() As Boolean
        Get
            Return mblnAllowRoutes
        End Get
        Set(ByVal value As Boolean)
            mblnAllowRoutes = value
        End Set
    End Property

    Public Property BlnAllowPOs() As Boolean
        Get
            Return mblnAllowPOs
        End Get
        Set(ByVal value As Boolean)
            mblnAllowPOs = value
        End Set
    End Property

    Public Property BlnAllowPriceChg() As Boolean
        Get
            Return mblnAllowPriceChg
        End Get
        Set(ByVal value As Boolean)
            mblnAllowPriceChg = value
        End Set
    End Property

    Public Property BlnQtyEntry() As Boolean
        Get
            Return mblnQtyEntry
        End Get
        Set(ByVal value As Boolean)
            mblnQtyEntry = value
        End Set
    End Property

    Public Property BlnAudioFeedback() As Boolean
        Get
            Return mblnAudioFeedback
        End Get
        Set(ByVal value As Boolean)
            mblnAudioFeedback = value
        End Set
    End Property

    Public Property BlnDisplayTicker() As Boolean
        Get
            Return mblnDisplayTicker
        End Get
        Set(ByVal value As Boolean)
            mblnDisplayTicker = value
        End Set
    End Property

    Public Property BlnEnablePrinting() As Boolean
        Get
            Return mblnEnablePrinting
        End Get
        Set(ByVal value As Boolean)
            mblnEnablePrinting = value
        End Set
    End Property

    Public Property BlnEnableOrderPrinting() As Boolean
        Get
            Return mblnEnableOrderPrinting
        End Get
        Set(ByVal value As Boolean)
            mblnEnableOrderPrinting = value
        End Set
    End Property

    Public Property BlnClearScanner() As Boolean
        Get
            Return mblnClearScanner
        End Get
        Set(ByVal value As Boolean)
            mblnClearScanner = value
        End Set
    End Property

    Public Property BlnAllowUnit1() As Boolean
        Get
            Return mblnAllowUnit1
        End Get
        Set(ByVal value As Boolean)
            mblnAllowUnit1 = value
        End Set
    End Property

    Public Property BlnAllowUnit2() As Boolean
        Get
            Return mblnAllowUnit2
        End Get
        Set(ByVal value As Boolean)
            mblnAllowUnit2 = value
        End Set
    End Property

    Public Property BlnAllowUnit3() As Boolean
        Get
            Return mblnAllowUnit3
        End Get
        Set(ByVal value As Boolean)
            mblnAllowUnit3 = value
        End Set
    End Property

    Public Property BlnAllowUnit4() As Boolean
        Get
            Return mblnAllowUnit4
        End Get
        Set(ByVal value As Boolean)
            mblnAllowUnit4 = value
        End Set
    End Property

#End Region

#Region "    Web Site Settings"

    ''' <summary>
    ''' The properties in this region are plain stored values with no checks. Whatever a caller
    ''' sets, including Nothing, is returned unchanged.
    ''' </summary>
    Public Property BlnCALRODORConnect() As Boolean
        Get
            Return mblnCALRODORConnect
        End Get
        Set(ByVal value As Boolean)
            mblnCALRODORConnect = value
        End Set
    End Property

    Public Property StrDCSite() As String
        Get
            Return mstrDCSite
        End Get
        Set(ByVal value As String)
            mstrDCSite = value
        End Set
    End Property

    Public Property StrDCUser() As String
        Get
            Return mstrDCUser
        End Get
        Set(ByVal value As String)
            mstrDCUser = value
        End Set
    End Property

    Public Property StrDCPass() As String
        Get
            Return mstrDCPass
        End Get
        Set(ByVal value As String)
            mstrDCPass = value
        End Set
    End Property

    Public Property BlnCALRODOROffice() As Boolean
        Get
            Return mblnCALRODOROffice
        End Get
        Set(ByVal value As Boolean)
            mblnCALRODOROffice = value
        End Set
    End Property

    Public Property BlnCompanyWeb() As Boolean
        Get
            Return mblnCompanyWeb
        End Get
        Set(ByVal value As Boolean)
            mblnCompanyWeb = value
        End Set
    End Property

    Public Property StrCompanySite() As String
        Get
            Return mstrCompanySite
        End Get
        Set(ByVal value As String)
            mstrCompanySite = value
        End Set
    End Property

    Public Property BlnCompanyEmail() As Boolean
        Get
            Return mblnCompanyEmail
        End Get
        Set(ByVal value As Boolean)
            mblnCompanyEmail = value
        End Set
    End Property

    Public Property StrCompanyEmail() As String
        Get
            Return mstrCompanyEmail
        End Get
        Set(ByVal value As String)
            mstrCompanyEmail = value
        End Set
    End Property

    Public Property BlnInfobate() As Boolean
        Get
            Return mblnInfobate
        End Get
        Set(ByVal value As Boolean)
            mblnInfobate = value
        End Set
    End Property

    Public Property StrInfobateSite() As String
        Get
            Return mstrInfobateSite
        End Get
        Set(ByVal value As String)
            mstrInfobateSite = value
        End Set
    End Property

#End Region

#Region "    Report and Catalog Settings"

    Public Property BlnVoidsReport() As Boolean
        Get
            Return mblnVoidsReport
        End Get
        Set(ByVal value As Boolean)
            mblnVoidsReport = value
        End Set
    End Property

    Public Property BlnProductCatalog() As Boolean
        Get
            Return mblnProductCatalog
        End Get
        Set(ByVal value As Boolean)
            mblnProductCatalog = value
        End Set
    End Property

    Public Property BlnCALRODORClasses() As Boolean
        Get
            Return mblnCALRODORClasses
        End Get
        Set(ByVal value As Boolean)
            mblnCALRODORClasses = value
        End Set
    End Property

    ''' <summary>
    ''' A comma- or space-separated list of codes that BlnCatExcluded checks against.
    ''' </summary>
    Public Property StrCatsToExclude() As String
        Get
            Return mstrCatsToExclude
        End Get
        Set(ByVal value As String)
            mstrCatsToExclude = value
        End Set
    End Property

    ''' <summary>
    ''' True when the category is one of the whole codes in StrCatsToExclude (a comma or space list).
    ''' </summary>
    Public Function BlnCatExcluded(ByVal pstrCat As String) As Boolean
        ' Separators can be mixed and repeated, because empty pieces are dropped. The match is
        ' exact and case-sensitive through Array.IndexOf's default string equality. For example,
        ' "A1, B2" yields A1 and B2, so "B2" returns True while "b2" or "B" return False. An empty
        ' list always returns False.
        Return Array.IndexOf(mstrCatsToExclude.Split(New Char() {","c, " "c}, StringSplitOptions.RemoveEmptyEntries), pstrCat) >= 0
    End Function

    Public Property BlnShowPricing() As Boolean
        Get
            Return mblnShowPricing
        End Get
        Set(ByVal value As Boolean)
            mblnShowPricing = value
        End Set
    End Property

    Public Property BlnOrdEntryV2() As Boolean
        Get
            Return mblnOrdEntryV2
        End Get
        Set(ByVal value As Boolean)
            mblnOrdEntryV2 = value
        End Set
    End Property

#End Region

#Region "    RetailPOS Settings"

    ''' <summary>
    ''' pintDef indexes the four fixed formats, 0 for PDF-Letter through 3 for PDF-2 Inch, and -1
    ''' leaves nothing selected. Any other value makes SelectedIndex throw, so the method returns
    ''' False with the four items already added.
    ''' </summary>
    Public Function LoadPrintFormatCBO(ByRef pcbo As ComboBox, ByVal pintDef As Integer) As Boolean

        Try

            pcbo.Items.Clear()
            pcbo.Items.Add("PDF-Letter")
            pcbo.Items.Add("PDF-4 Inch")
            pcbo.Items.Add("PDF-3 Inch")
            pcbo.Items.Add("PDF-2 Inch")
            pcbo.SelectedIndex = pintDef

            LoadPrintFormatCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadPrintFormatCBO = False
        End Try

    End Function

#End Region

#Region "    ListOrder Setiings"

    ''' <summary>
    ''' Only indexes 0 (Selling Unit) and 1 (Unit 1) are valid for pintDefUnit, or -1 for no
    ''' selection. Anything else fails after the items are added.
    ''' </summary>
    Public Function LoadUnitCBO(ByRef pcbo As ComboBox, ByVal pintDefUnit As Integer) As Boolean

        Try

            pcbo.Items.Clear()
            pcbo.Items.Add("Selling Unit")
            pcbo.Items.Add("Unit 1")
            pcbo.SelectedIndex = pintDefUnit

            LoadUnitCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadUnitCBO = False
        End Try

    End Function

    ''' <summary>
    ''' Offers a fixed list of five sort choices and always selects the first, LineNum.
    ''' </summary>
    Public Function LoadLineSortCBO(ByRef pcbo As ComboBox) As Boolean

        Try

            pcbo.Items.Clear()
            pcbo.Items.Add("LineNum")
            pcbo.Items.Add("Item")
            pcbo.Items.Add("ItemDesc")
            pcbo.Items.Add("RtlPak")
            pcbo.Items.Add("Extended")
            pcbo.SelectedIndex = 0

            LoadLineSortCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadLineSortCBO = False
        End Try

    End Function

#End Region

#Region "    Warehouse Settings"

    ''' <summary>
    ''' A comma-separated warehouse list. StrWarehouse and LoadWarehouseCBO split it on every read.
    ''' </summary>
    Friend Property StrWarehouses() As String
        Get
            Return mstrWarehouses
        End Get
        Set(ByVal value As String)
            mstrWarehouses = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the item at pintIndex from the comma-split list without trimming. For example, with
    ''' "W1, W2" index 1 gives " W2" with a leading space. An index past the end, or a Nothing list,
    ''' is caught and returns "".
    ''' </summary>
    Public ReadOnly Property StrWarehouse(ByVal pintIndex As Integer) As String
        Get
            Try
                StrWarehouse = StrWarehouses.Split(","c)(pintIndex)
            Catch ex As Exception
                StrWarehouse = ""
            End Try
        End Get
    End Property

    Public Property StrDefaultWarehouse() As String
        Get
            Return mstrDefaultWarehouse
        End Get
        Set(ByVal value As String)
            mstrDefaultWarehouse = value
        End Set
    End Property

    Public Property BlnMultipleWarehouse() As Boolean
        Get
            Return mblnMultipleWarehouse
        End Get
        Set(ByVal value As Boolean)
            mblnMultipleWarehouse = value
        End Set
    End Property

    ''' <summary>
    ''' When StrWarehouses has text, the box gets one item per comma-separated piece, and each
    ''' lookup re-splits the list. When it is blank, the only item is StrDefaultWarehouse, so
    ''' pintDefWhse must then be 0 or -1 or the selection throws and the method returns False.
    ''' </summary>
    Public Function LoadWarehouseCBO(ByRef pcbo As ComboBox, ByVal pintDefWhse As Integer) As Boolean

        Try

            pcbo.Items.Clear()
            If StrWarehouses.Trim.Length > 0 Then
                For intIdx As Integer = 0 To StrWarehouses.Split(","c).Length - 1
                    pcbo.Items.Add(StrWarehouse(intIdx))
                Next
            Else
                pcbo.Items.Add(StrDefaultWarehouse)
            End If
            pcbo.SelectedIndex = pintDefWhse

            LoadWarehouseCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadWarehouseCBO = False
        End Try

    End Function

#End Region

#Region "    Software License Settings"

    ''' <summary>
    ''' The value is converted with CStr when set and with CInt when read. A backing value that is
    ''' not numeric makes the getter throw.
    ''' </summary>
    Public Property IntDistTypeIndex() As Integer
        Get
            Return CInt(mintDistTypeIndex)
        End Get
        Set(ByVal value As Integer)
            mintDistTypeIndex = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Every read recomputes the name from IntDistTypeIndex and also stores it in mstrDistType.
    ''' Index 0 and 1 have names and every other index reads "Not Set".
    ''' </summary>
    Public ReadOnly Property StrDistType() As String
        Get
            Select Case IntDistTypeIndex
                Case 0
                    mstrDistType = "CALRODOR-CALRODOR User"
                Case 1
                    mstrDistType = "SL-WelvaZo User"
                Case Else
                    mstrDistType = "Not Set"
            End Select
            Return mstrDistType
        End Get
    End Property

    ''' <summary>
    ''' Uses the same CStr/CInt round trip as IntDistTypeIndex.
    ''' </summary>
    Public Property IntLicenseTypeIndex() As Integer
        Get
            Return CInt(mintLicenseTypeIndex)
        End Get
        Set(ByVal value As Integer)
            mintLicenseTypeIndex = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Only indexes 1 to 4 have names. Index 0 and every other value read "Not Set", and each read
    ''' overwrites mstrLicenseType.
    ''' </summary>
    Public ReadOnly Property StrLicenseType() As String
        Get
            Select Case IntLicenseTypeIndex
                Case 1
                    mstrLicenseType = "ZALVERIA-DE Windows"
                Case 2
                    mstrLicenseType = "DEA-DE Apple"
                Case 3
                    mstrLicenseType = "DEP-DE Pricing Windows"
                Case 4
                    mstrLicenseType = "DEPi-DE Pricing Apple"
                Case Else
                    mstrLicenseType = "Not Set"
            End Select
            Return mstrLicenseType
        End Get
    End Property

    Public Property StrLicenseKey() As String
        Get
            Return mstrLicenseKey
        End Get
        Set(ByVal value As String)
            mstrLicenseKey = value
        End Set
    End Property

    Public Property StrLicenseUser() As String
        Get
            Return mstrLicenseUser
        End Get
        Set(ByVal value As String)
            mstrLicenseUser = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the display names by setting IntLicenseTypeIndex to 1 through 4 and reading
    ''' StrLicenseType each time, then puts back the saved index. Combo position is therefore one
    ''' less than the license index: position 0 is license type 1. No item is selected here.
    ''' </summary>
    Public Function LoadLicenseTypeCBO(ByRef pcbo As ComboBox) As Boolean

        Try

            mstrMessage = ""
            pcbo.Items.Clear()
            Dim intKeep As Integer = IntLicenseTypeIndex
            For intIdx As Integer = 1 To 4
                IntLicenseTypeIndex = intIdx
                pcbo.Items.Add(StrLicenseType)
            Next
            ' Restoring the saved index keeps the caller's setting unchanged. StrLicenseType is
            ' left holding the last name generated in the loop until it is read again.
            IntLicenseTypeIndex = intKeep
            mstrMessage = "CBO loaded."

            LoadLicenseTypeCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadLicenseTypeCBO = False
        End Try

    End Function

    ''' <summary>
    ''' Same borrow-and-restore pattern as LoadLicenseTypeCBO, but over indexes 0 and 1. Here combo
    ''' position equals IntDistTypeIndex, with no offset.
    ''' </summary>
    Public Function LoadDistTypeCBO(ByRef pcbo As ComboBox) As Boolean

        Try

            mstrMessage = ""
            pcbo.Items.Clear()
            Dim intKeep As Integer = IntDistTypeIndex
            For intIdx As Integer = 0 To 1
                IntDistTypeIndex = intIdx
                pcbo.Items.Add(StrDistType)
            Next
            IntDistTypeIndex = intKeep
            mstrMessage = "CBO loaded."

            LoadDistTypeCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadDistTypeCBO = False
        End Try

    End Function

#End Region

#Region "    Other Settings"

    ''' <summary>
    ''' The properties below are plain stored values with no checks on what callers set.
    ''' </summary>
    Public Property BlnAutoUpdateFiles() As Boolean
        Get
            Return mblnAutoUpdateFiles
        End Get
        Set(ByVal value As Boolean)
            mblnAutoUpdateFiles = value
        End Set
    End Property

    Public Property StrAuthUser() As String
        Get
            Return mstrAuthUser
        End Get
        Set(ByVal value As String)
            mstrAuthUser = value
        End Set
    End Property

    Public Property StrAuthPass() As String
        Get
            Return mstrAuthPass
        End Get
        Set(ByVal value As String)
            mstrAuthPass = value
        End Set
    End Property

    Public Property BlnScreenRotate() As Boolean
        Get
            Return mblnScreenRotate
        End Get
        Set(ByVal value As Boolean)
            mblnScreenRotate = value
        End Set
    End Property

    ''' <summary>
    ''' LoadOrderTypesCBO resets this flag to False each time it rebuilds the list.
    ''' </summary>
    Public Property BlnOrderTypesChanged() As Boolean
        Get
            Return mblnOrderTypesChanged
        End Get
        Set(ByVal value As Boolean)
            mblnOrderTypesChanged = value
        End Set
    End Property

    ''' <summary>
    ''' "0-Order" is always present, and each later type appears only when its setting allows it.
    ''' Positions therefore shift: with credit and labels off but pre-books on, "3-Pre-book" sits at
    ''' position 1. The choice to select is found by the type number rather than by position.
    ''' </summary>
    Public Function LoadOrderTypesCBO(ByRef pcbo As ComboBox, ByVal pintDefaultType As Integer) As Boolean

        Try

            pcbo.Items.Clear()
            pcbo.Items.Add("0-Order")
            If BlnAllowCR Then
                pcbo.Items.Add("1-Credit")
            End If
            If BlnAllowLabels Then
                pcbo.Items.Add("2-Labels")
            End If
            If BlnAllowPrebooks Then
                pcbo.Items.Add("3-Pre-book")
            End If
            If BlnAllowRetailInv Then
                pcbo.Items.Add("4-Retail Inventory")
            End If
            ' Auto labels are offered only when a label server name is set. BlnAllowAutoLabels is
            ' not checked here. A Nothing StrLabelServer throws, and the method returns False.
            If StrLabelServer.Trim.Length > 0 Then
                pcbo.Items.Add("5-Auto Labels")
            End If
            ' FindString does a case-insensitive prefix match on the type number. For example, a
            ' default of 3 matches "3-Pre-book". A number whose item was not added, such as 2 when
            ' labels are off, or one with no item at all, such as 10, returns -1 and leaves
            ' nothing selected.
            pcbo.SelectedIndex = pcbo.FindString(pintDefaultType.ToString())
            ' The flag is cleared after the list is rebuilt, so it reflects only changes made
            ' after this load.
            mblnOrderTypesChanged = False

            LoadOrderTypesCBO = True

        Catch ex As Exception
            mstrError = ex.Message
            LoadOrderTypesCBO = False
        End Try

    End Function

#End Region

End Class
