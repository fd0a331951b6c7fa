Imports System.Net
Imports C1.C1Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient

Partial Public Class ClsDEPSettings

	'local variable to hold property values
	Private mstrError As String = ""
	Private mstrMessage As String = ""
	Private mstrMessageDetail As String = ""
	Private mblnCancel As Boolean = False
	Private mstrLog As String = ""

	Public intSettingsInstance As Integer = 0		'for testing
	Public intDatabaseInstance As Integer = 0  	'for testing
	Public intDBCnnInstance As Integer = 0  	'for testing
	Public strDBCnnLog as String = ""			'for testing
	Public intAuthServerInstance As Integer = 0	'for testing
	Public intHostServerInstance As Integer = 0  	'for testing
	Public intFTPInstance As Integer = 0  	'for testing
	Public intCustomersInstance As Integer = 0  'for testing
	Public intCustomerInstance As Integer = 0 'for testing
	Public intCustInstance As Integer = 0 'for testing
	Public intItemsInstance As Integer = 0  'for testing
	Public intItemInstance As Integer = 0 'for testing
	Public intScannerInstance As Integer = 0 'for testing
	Public intClassInstance As Integer = 0 'for testing
	Public intUPCInstance as Integer = 0 'for testing
	Public intPriceInstance As Integer = 0 'for testing
	Public intHotListInstance As Integer = 0 'for testing
	Public intVoidsInstance As Integer = 0 'for testing
	Public intCustHistoryInstance As Integer = 0 'for testing
	Public intEventLogInstance As Integer = 0 'for testing
	Public intSelItemsInstance As Integer = 0  'for testing
	Public intSelItemInstance As Integer = 0  'for testing
	Public intOrdersInstance As Integer = 0		'for testing
	Public intOrderInstance As Integer = 0		'for testing
	Public intOrdLinesInstance As Integer = 0		'for testing
	Public intFrm10KeyInstance As Integer = 0		'for testing

    Public Property StrError As String
        Get
            StrError = mstrError
        End Get
        Set(value As String)
            mstrError = value
        End Set
    End Property

    Public Property StrMessage As String
        Get
            StrMessage = mstrMessage
        End Get
        Set(value As String)
            mstrMessage = value
        End Set
    End Property

	Public Property StrMessageDetail As String
		Get
            StrMessageDetail = mstrMessageDetail
		End Get
        Set(value As String)
            mstrMessageDetail = value
        End Set
	End Property

	Public Property BlnCancel As Boolean
		Get
			BlnCancel = mblnCancel
		End Get
        Set(value As Boolean)
            mblnCancel = value
        End Set
	End Property

	Public Property StrLog As String
		Get
            StrLog = mstrLog
		End Get
		Set(value As String)
            mstrLog = value
		End Set
	End Property

	''' <summary>
	''' Returns False only if clearing the string throws, and in that case the message goes to
	''' mstrError.
	''' </summary>
	Public Function ClearLog() As Boolean
		Try
			mstrLog = ""
			ClearLog = True
		Catch ex As Exception
			mstrError = ex.Message
			ClearLog = False
		End Try
	End Function

	''' <summary>
	''' The parameter has no type, so it is taken as Object and turned into text by the &amp;
	''' operator. Each entry ends with vbCrLf, so StrLog holds one message per line.
	''' </summary>
	Private Sub AddToLog(pstrMessage)
		Try
            mstrLog += pstrMessage & vbCrLf
		Catch ex As Exception
            mstrError = ex.Message
		End Try
	End Sub

    Public Sub New()

        Try
            ClearLog()
            AddToLog("clsDEPSettings: New")
            ' This counter is an instance field starting at 0, so it reads 1 on every object after
            ' New.
            intSettingsInstance += 1
        Catch ex As Exception
            ' The "***" prefix marks error lines in the log, both here and in Cleanup and
            ' LoadAllSettings.
            AddToLog("***" & ex.Message)
        End Try

    End Sub

	''' <summary>
	''' Only these five shared objects get Cleanup and are cleared. Hot list, voids, history, order,
	''' customers, alt price and database keep their instances.
	''' </summary>
	Public Sub Cleanup()
		Try
			AddToLog("clsDEPSettings: Cleanup")
			' Each object's own Cleanup runs before its reference is dropped. A later read then
			' creates a new instance.
			If ObjItems IsNot Nothing Then
				ObjItems.Cleanup()
                ObjItems = Nothing
			End If
			If ObjClasses IsNot Nothing Then
				ObjClasses.Cleanup()
                ObjClasses = Nothing
			End If
			If ObjCusts IsNot Nothing Then
				ObjCusts.Cleanup()
                ObjCusts = Nothing
			End If
			If ObjScans IsNot Nothing Then
				ObjScans.Cleanup()
                ObjScans = Nothing
			End If
			If ObjPrice IsNot Nothing Then
				ObjPrice.Cleanup()
                ObjPrice = Nothing
			End If
		Catch ex As Exception
			AddToLog("***" & ex.Message)
		End Try
	End Sub

	Private mobjDatabase As ClsSQLDatabase
	Public ReadOnly Property ObjDatabase As ClsSQLDatabase
		Get
			' Created on first read and kept for the life of this settings object. The property
			' has no setter, so the database object cannot be replaced from outside.
			If mobjDatabase Is Nothing Then
				mobjDatabase = New ClsSQLDatabase
			End If
            ObjDatabase = mobjDatabase
		End Get
	End Property

	Private mobjAuthServer As ClsSELTAVOAuthServer2
	Public ReadOnly Property ObjAuthServer As ClsSELTAVOAuthServer2
		Get
			If mobjAuthServer Is Nothing Then
				' On first access the new server object loads its authentication and activation
				' settings before it is handed out. Later reads return the same object without
				' loading again.
				mobjAuthServer = New ClsSELTAVOAuthServer2
				mobjAuthServer.LoadAuthenticationSettings
				mobjAuthServer.LoadActivationSettings
			End If
            ObjAuthServer = mobjAuthServer
		End Get
	End Property

	Private mobjHostServer As ClsSELTAVOHostServer2
	Public ReadOnly Property ObjHostServer As ClsSELTAVOHostServer2
		Get
			If mobjHostServer Is Nothing Then
				mobjHostServer = new ClsSELTAVOHostServer2
			End If
            ObjHostServer = mobjHostServer
		End Get
	End Property

	Private mobjClasses As ClsDEPClasses
	Public Property ObjClasses As ClsDEPClasses
		Get
			' Created on first read. Setting the property to Nothing makes the next read build a
			' fresh, empty object. The other Obj properties below follow the same rule.
			If mobjClasses Is Nothing Then
				mobjClasses = New ClsDEPClasses
			End If
            ObjClasses = mobjClasses
		End Get
        Set(value As ClsDEPClasses)
            mobjClasses = value
        End Set
	End Property

	Private mobjScans As ClsDEPUpcs
	Public Property ObjScans As ClsDEPUpcs
		Get
			If mobjScans Is Nothing Then
				mobjScans = New ClsDEPUpcs
			End If
            ObjScans = mobjScans
		End Get
        Set(value As ClsDEPUpcs)
            mobjScans = value
        End Set
	End Property

	Private mobjCusts As ClsDEPCustomers
	Public Property ObjCusts As ClsDEPCustomers
		Get
			If mobjCusts Is Nothing Then
				mobjCusts = New ClsDEPCustomers
			End If
            ObjCusts = mobjCusts
		End Get
        Set(value As ClsDEPCustomers)
            mobjCusts = value
        End Set
	End Property

	Private mobjPrice As ClsDEPPrice
	Public Property ObjPrice As ClsDEPPrice
		Get
			If mobjPrice Is Nothing Then
				mobjPrice = New ClsDEPPrice
			End If
            ObjPrice = mobjPrice
		End Get
        Set(value As ClsDEPPrice)
            mobjPrice = value
        End Set
	End Property

	Private mobjAltPrice As ClsDEPPrice
	Public Property ObjAltPrice As ClsDEPPrice
		Get
			' This is a separate ClsDEPPrice instance from ObjPrice, so the two price objects
			' never share state.
			If mobjAltPrice Is Nothing Then
				mobjAltPrice = New ClsDEPPrice
			End If
            ObjAltPrice = mobjAltPrice
		End Get
        Set(value As ClsDEPPrice)
            mobjAltPrice = value
        End Set
	End Property

	Private mobjHotList As ClsDEPHotList
	Public Property ObjHotList As ClsDEPHotList
		Get
			If mobjHotList Is Nothing Then
				mobjHotList = New ClsDEPHotList
			End If
            ObjHotList = mobjHotList
		End Get
        Set(value As ClsDEPHotList)
            mobjHotList = value
        End Set
	End Property

	Private mobjVoids As ClsDEPVoids
	Public Property ObjVoids As ClsDEPVoids
		Get
			If mobjVoids Is Nothing Then
				mobjVoids = New ClsDEPVoids
			End If
            ObjVoids = mobjVoids
		End Get
        Set(value As ClsDEPVoids)
            mobjVoids = value
        End Set
	End Property

    Private mobjCustHistory As ClsDEPCustHistory

	Public Property ObjCustHistory As ClsDEPCustHistory
		Get
			If mobjCustHistory Is Nothing Then
				mobjCustHistory = New ClsDEPCustHistory
			End If
            ObjCustHistory = mobjCustHistory
		End Get
        Set(value As ClsDEPCustHistory)
            mobjCustHistory = value
        End Set
	End Property

	Private mobjSelOrder As ClsSQLOrder
	Public Property ObjSelOrder As ClsSQLOrder
		Get
			If mobjSelOrder Is Nothing Then
				mobjSelOrder = New ClsSQLOrder
			End If
            ObjSelOrder = mobjSelOrder
		End Get
        Set(value As ClsSQLOrder)
            mobjSelOrder = value
        End Set
	End Property

	Private mobjCustomers As ClsSQLCustomers
	Public Property ObjCustomers As ClsSQLCustomers
		Get
			If mobjCustomers Is Nothing Then
				mobjCustomers = New ClsSQLCustomers
			End If
            ObjCustomers = mobjCustomers
		End Get
        Set(value As ClsSQLCustomers)
            mobjCustomers = value
        End Set
	End Property

	Private mobjItems2 As ClsSQLItems
	''' <summary>
	''' ObjItems is backed by mobjItems2, not by a field named after the property.
	''' </summary>
	Public Property ObjItems As ClsSQLItems
		Get
			If mobjItems2 Is Nothing Then
				mobjItems2 = New ClsSQLItems
			End If
            ObjItems = mobjItems2
		End Get
        Set(value As ClsSQLItems)
            mobjItems2 = value
        End Set
	End Property

	Public Function LoadAllSettings() As Boolean
		LoadAllSettings = False
		Try
			Try
				' This is a new, separate database object, not ObjDatabase, so the cached
				' mobjDatabase is neither created nor changed here.
				Dim objDB As New ClsSQLDatabase
				If Not objDB.InitDatabase() Then
					Throw New Exception("Could not initialize the database")
				End If
			Catch ex As Exception
				mstrError = "***: " & ex.Message
				AddToLog(mstrError)
			End Try
			' The Boolean result is returned. A failed registry load leaves its message in mstrError,
			' and LoadAllSettings returns False.
			LoadAllSettings = InternalLoadFromRegistry()
		Catch ex As Exception
			LoadAllSettings = False
		End Try
	End Function

	Private Function InternalLoadFromRegistry() As Boolean
		Try
			' Cleared first so that "Settings loaded." from an earlier call cannot remain after a
			' failed load.
			mstrMessage = ""
			ObjAuthServer.LoadAuthenticationSettings()
			ObjAuthServer.LoadActivationSettings()
			' The loaders run in this order, and the first one that returns False skips all the
			' loaders after it. The Catch below copies the thrown text back into mstrError.
			If Not ObjSettings.LoadModeSettings() Then
				Throw New Exception(mstrError)
			End If
			If Not ObjSettings.LoadHostSettings() Then
				Throw New Exception(mstrError)
			End If
			If Not LoadCollectionDeviceSettings() Then
				Throw New Exception(mstrError)
			End If
			If Not LoadDACordSettings() Then
				Throw New Exception(mstrError)
			End If
			mstrMessage = "Settings loaded."
			InternalLoadFromRegistry = True
		Catch ex As Exception
			mstrError = ex.Message
			InternalLoadFromRegistry = False
		End Try
	End Function

	Public Property StrCALRODORPath As String
		Get
			StrCALRODORPath = mstrCALRODORPath
		End Get
		Set(value As String)
			mstrCALRODORPath = value
		End Set
	End Property

	''' <summary>
	''' The paths below are built from this value once, when the object is created, so each starts
	''' under "C:\CALRODOR". Setting StrCALRODORPath later changes only this field and leaves every derived
	''' path where it was.
	''' </summary>
	Private mstrCALRODORPath As String = If(gstrPathSep = "\", "C:\CALRODOR", Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "/CALRODOR")
	Private mstrInstallPath As String = gstrInstallPath
	''' <summary>
	''' Reading StrCALRODORPath here works only because mstrCALRODORPath is declared, and so initialized, on
	''' the line above. Field initializers run in declaration order, so moving this line higher
	''' would copy Nothing instead of "C:\CALRODOR".
	''' </summary>
	Private mstrINIPath as String = StrCALRODORPath		'folder for APP.ini when needed / default = StrCALRODORPath
	Private mstrLabelSheetPath As String = mstrCALRODORPath & gstrPathSep & "LabelSheets"
	Private mstrLabelVersionsPath As String = mstrCALRODORPath & gstrPathSep & "LabelVersions"
	Private mstrLabelAutoBatchesPath As String = mstrCALRODORPath & gstrPathSep & "LabelAutoBatches"
	Private mstrLabelAutoBatchesSavePath As String = mstrCALRODORPath & gstrPathSep & "LabelSaveBatches"
	Private mstrLibraryPath As String = mstrCALRODORPath & gstrPathSep & "Library"
	Private mstrSettingsPath As String = mstrCALRODORPath & gstrPathSep & "Settings"
	Private mstrTempPath As String = mstrCALRODORPath & gstrPathSep & "Temp"
	Private mstrOrderSheetPath As String = mstrCALRODORPath & gstrPathSep & "OrderSheets"			'orders to create pdf order sheet
	Private mstrAudioPath As String = mstrCALRODORPath & gstrPathSep & "Audio"
	Private mstrLocalImportPath As String = mstrCALRODORPath & gstrPathSep & "FilesToImport"			'os file path for files to import to CALRODOR Express
	Private mstrLocalExportPath As String = mstrCALRODORPath & gstrPathSep & "OrdersToExport"		'os file path for files to export / temp files for upload to the PC
	Private mstrLocalSavePath As String = mstrCALRODORPath & gstrPathSep & "SavedOrders"				'file path for saving orders
	''' <summary>
	''' With the defaults this is the same folder as mstrTempPath, "C:\CALRODOR\Temp".
	''' </summary>
	Private mstrLocalTempPath As String = mstrCALRODORPath & gstrPathSep & "Temp"					'file path for temp files
	Private mstrRetailLabelsPath As String = mstrCALRODORPath & gstrPathSep & "RetailLabels"		'retail inventory excel pdf  lab function label files

	Private mstrImportItemFile As String = "ITEMS"
	Private mstrImportItemFileExt As String = ".DAT"
	Private mstrImportClassFile As String = "CLASSES"
	Private mstrImportClassFileExt As String = ".DAT"
	Private mstrImportCustFile As String = "CUSTS"
	Private mstrImportCustFileExt As String = ".DAT"
	Private mstrImportScanFile As String = "SCANS"
	Private mstrImportScanFileExt As String = ".DAT"
	Private mstrImportPriceFile As String = "Price"				'price files can have a fixed portion ("Price") concatenated with a file name
	Private mstrImportPriceFileExt As String = ".PRC"

	Private mstrTestFile As String = "Test.DAT"
	''' <summary>
	''' Depends on mstrLocalExportPath being declared above. With the defaults this gives
	''' "C:\CALRODOR\OrdersToExport\Test.DAT".
	''' </summary>
	Private mstrTestPathFile As String = mstrLocalExportPath & gstrPathSep & mstrTestFile	'file name and path to export for testing, connection only

	Private mstrCALRODOROfficePath As String = mstrCALRODORPath & gstrPathSep & "CALRODOROffice"

	Private mstrDeviceFile As String = "Device.DAT"
	''' <summary>
	''' Same ordering rule as the test file. With the defaults this gives
	''' "C:\CALRODOR\OrdersToExport\Device.DAT".
	''' </summary>
	Private mstrDevicePathFile As String = mstrLocalExportPath & gstrPathSep & mstrDeviceFile  'file name and path to export contains device settings

	Private mstrDBFilename As String = "DEData.db"
	''' <summary>
	''' The database file sits in the import folder, not the CALRODOR root. With the defaults this gives
	''' "C:\CALRODOR\FilesToImport\DEData.db".
	''' </summary>
	Private mstrDBPathFile As String = mstrLocalImportPath & gstrPathSep & mstrDBFilename

	'File / Version property variables
	Private mblnNewVersion As Boolean = False

	'Settings properties
	Private mblnWriteToLog As Boolean = False
	Private mblnTestCnnOnStart As Boolean = False
	Private mstrHostFTPSite As String = "0.0.0.0"
	Private mblnHostUseInternal As Boolean = False
    Private mstrHostFTPSiteI As String = "0.0.0.0"
    Private mstrHostFTPPort As String = "0"
	Private mstrHostCnnTimeout As String = "10000"
	Private mstrHostCALRODORFolder As String = "/QDLS/CALRODORExp"	'external folder for files
    Private mstrHostCALRODORFolderIn As String = "/IN"      'external folder for files from device
    Private mstrHostCALRODORFolderOut As String = "/OUT"    'external folder for files to device
    Private mstrHostCALRODORFolderDevices As String = "/Devices"		'external folder for files
	Private mstrHostCALRODORFolderDO As String = "/DACOFF"		'external folder for files
    Private mstrHostUsername As String = "dacexp"
	Private mstrHostPassword As String = "YOUR_HOST_PASSWORD"
    Private mblnHostUsePassive As Boolean = True
    Private mblnHostUseBinary As Boolean = True
    Private mblnHostKeepAlive As Boolean = False
    Private mblnHostEnableSSL As Boolean = False
    Private mstrAppName as String = gstrAppName
	Private mstrDistributorName As String = "Distributor"

	''' <summary>
	''' The three switches below all start off, so zipping and JSON import happen only when the
	''' stored settings turn them on.
	''' </summary>
	Private mblnZipCALRODORFiles As Boolean = False	'zip device directory before importing into the database
	Private mblnZipDOFiles As Boolean = False	'Zip CALRODOROffice files / database and export zip to DACOFF
	Private mblnJSONFiles As Boolean = False	'CALRODOROffice folder has JSON files to import into NorleNo

	'registry key names
	Private mstrRegNmModeIndex As String = "ModeIndex"
	Private mstrRegNmMode As String = "Mode"
	Private mstrRegNmSlsmnNo As String = "ModeSlsmnNo"
	Private mstrRegNmCustNo As String = "ModeCustNo"
	Private mstrRegNmCorpCustNos As String = "CorpCustNos"
	Private mstrRegNmAltSRNos As String = "AltSRNos"
	Private mstrRegNmAllowCR As String = "ModeAllowCR"
	Private mstrRegNmDefaultCreditsToUM1 As String = "ModeDefaultCreditsToUM1"
	Private mstrRegNmAllowLabels As String = "ModeAllowLabels"
	Private mstrRegNmAllowAutoLabels As String = "ModeAllowAutoLabels"
	Private mstrRegNmAllowRetailInv As String = "ModeAllowRetailInv"
	Private mstrRegNmAllowPrebooks As String = "ModeAllowPrebooks"
	Private mstrRegNmAllowPriceChg As String = "ModeAllowPC"
	Private mstrRegNmAllowRoutes As String = "ModeAllowRoutes"
	Private mstrRegNmAllowPOs As String = "ModeAllowPOs"
	Private mstrRegNmMultipleWarehouse As String = "ModeMultipleWarehouse"
	Private mstrRegNmWarehouses As String = "ModeWarehouses"
	Private mstrRegNmDefaultWarehouse As String = "ModeDefaultWarehouse"
	Private mstrRegNmClearScanner As String = "ModeClearScanner"
	Private mstrRegNmAutoUpdateFiles As String = "ModeAutoUpdateFiles"
	Private mstrRegNmAllowUnit1 As String = "ModeAllowUnit1"
	Private mstrRegNmAllowUnit2 As String = "ModeAllowUnit2"
	Private mstrRegNmAllowUnit3 As String = "ModeAllowUnit3"
	Private mstrRegNmAllowUnit4 As String = "ModeAllowUnit4"
	Private mstrRegNmDeviceIndex As String = "DeviceNumber"
	Private mstrRegNmDeviceCode As String = "DeviceCode"
	Private mstrRegNmRCVCode As String = "RCVCode"
	Private mstrRegNmDspTicker As String = "DisplayTicker"
	Private mstrRegNmLabelPrinting As String = "LabelPrinting"
	Private mstrRegNmLabelExpires As String = "LabelExpires"
	Private mstrRegNmLabelServer As String = "LabelServer"
	Private mstrRegNmAuthUser As String = "AuthUser"
	Private mstrRegNmAuthPass As String = "AuthPass"
	Private mstrRegNmMultipleOpen As String = "MultipleOpen"
	Private mstrRegNmQtyEntry As String = "QtyEntry"
	Private mstrRegNmAudioFeedback As String = "AudioFeedback"
	Private mstrRegNmScreenRotate As String = "ScreenRotate"
	Private mstrRegNmCALRODOROffice As String = "CALRODOROffice"
	Private mstrRegNmCALRODORConnect As String = "CALRODORConnect"
	Private mstrRegNmShowPricing As String = "ShowPricing"
	Private mstrRegNmOrdEntryV2 As String = "OrdEntryV2"
	Private mstrRegNmDCSite As String = "DCSite"
	Private mstrRegNmDCUser As String = "DCUser"
	Private mstrRegNmDCPass As String = "DCPass"
	Private mstrRegNmCompanyWeb As String = "CompanyWeb"
	Private mstrRegNmCompanySite As String = "CompanySite"
	Private mstrRegNmCompanyEmailOn As String = "CompanyEmailOn"
	Private mstrRegNmCompanyEmail As String = "CompanyEmail"
	Private mstrRegNmCatsToExclude As String = "CatsToExclude"
	Private mstrRegNmInfobate As String = "Infobate"
	Private mstrRegNmInfobateSite As String = "InfobateSite"
	Private mstrRegNmVoidsReport As String = "VoidsReport"
	Private mstrRegNmProdCat As String = "ProductCatalog"
	Private mstrRegNmClasses As String = "CALRODORClasses"
	Private mstrRegNmEnablePrinting As String = "EnablePrinting"
	Private mstrRegNmLicenseType As String = "LicenseType"
	Private mstrRegNmLicenseUser As String = "LicenseUser"
	Private mstrRegNmLicenseKey As String = "LicenseKey"
	Private mstrRegNmDistType As String = "DistType"
	Private mstrRegNmReasons As String = "CreditReasons"

	Private mstrAlphabet As String = "0ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789"

	'registry key property variables
	Private mintModeIndex As String = 1    'index of the operational mode
	Private mstrMode As String = "Customer Mode"		'name of the operational mode
	Private mstrSlsmnNo As String = "None"				'salesman no. used in salesman mode
	Private mstrCustNo As String = "000000"				'customer no. used in customer mode
	Private mstrCorpCustNos As String = "000000"		'corporate customer no.'s used in corporate mode
	Private mstrAltSRNos As String = ""				'alt sr no.'s used in customer mode
	Private mintDeviceIndex As Integer = 1	'device no. per COM port
	Private mstrDeviceCode As String = "A"		'order prefix per COM port
	Private mstrRCVCode As String = "100"		'receiving prefix per COM port
	Private mblnSalesmanMode As Boolean = False
	Private mblnCorporateMode As Boolean = False
	Private mblnAllowCR As Boolean = False				'allow credits only
	Private mblnDefaultCreditsToUM1 As Boolean = False		'default credits to UM1 
	Private mstrReasons As String = ""					'credit reasons
	Private mblnAllowLabels As Boolean = False			'allow label printing
	Private mblnAllowAutoLabels As Boolean = False		'Allow auto generation of labels
	Private mblnLabelPrinting As Boolean = False		'ok to print labels
	Private mstrLabelExpires As String = "1120701"		'Encrypted Expiration Date on license
	Private mstrLabelServer As String = ""				'label activation server
	Private mstrLabelKey As String = ""					'server license key for this computer
	Private mblnAllowRetailInv As Boolean = False		'allow retail inventory feature
	Private mblnAllowPrebooks As Boolean = False		'allow salesman pre-booking feature
	Private mblnAllowRoutes As Boolean = False			'allow salesman route tracking feature
	Private mblnAllowPOs As Boolean = False				'allow salesman purchase orders
	Private mblnAllowPriceChg As Boolean = False		'allow price change creation
	Private mblnQtyEntry As Boolean = False				'allow entry of quantities for % orders
	Private mblnAudioFeedback As Boolean = False		'allow audio feedback
	Private mblnDisplayTicker As Boolean = False			'allow ticker to be display
	Private mblnEnablePrinting As Boolean = False		'allow print server to function
	Private mblnEnableOrderPrinting As Boolean = False	'default setting for order printing, reset upon print authorization
	''' <summary>
	''' This is the only feature switch in this block that starts on. Every other Boolean here
	''' starts off until the stored settings are loaded.
	''' </summary>
	Private mblnClearScanner As Boolean = True			'clear scanner after connection
	Private mblnAllowUnit1 As Boolean = False			'allow Unit 1 orders
	Private mblnAllowUnit2 As Boolean = False			'allow Unit 2 orders
	Private mblnAllowUnit3 As Boolean = False			'allow Unit 3 orders
	Private mblnAllowUnit4 As Boolean = False			'allow Unit 4 orders
	Private mblnCALRODORConnect As Boolean = False			'allow CALRODORConnect feature
	Private mstrDCSite As String = ""					'CALRODOR Express Central ftp site
	Private mstrDCUser As String = ""					'CALRODOR Express Central ftp user
	Private mstrDCPass As String = ""					'CALRODOR Express Central ftp password
	Private mblnCALRODOROffice As Boolean = False			'allow CALRODOROffice feature
	Private mblnCompanyWeb As Boolean = False			'enable company web site in browser
	Private mstrCompanySite As String = ""				'Customer Website URL
	Private mblnCompanyEmail As Boolean = False			'enable company email client
	Private mstrCompanyEmail As String = ""				'Customer Email Address
	Private mblnInfobate As Boolean = False			'enable infobate site URL
	Private mstrInfobateSite As String = ""				'Infobate Site
	Private mblnVoidsReport As Boolean = False			'allow creation of void report
	Private mblnProductCatalog As Boolean = False		'allow creation of product catalog	
	Private mblnCALRODORClasses As Boolean = False			'allow use of classes method with scanning
	Private mstrCatsToExclude As String = ""			'categories to exclude from downloaded item files (up to 3)
	Private mblnShowPricing As Boolean = False			'show pricing on item entries
	Private mblnOrdEntryV2 As Boolean = False 			'use experimental version 2 of Order Entry
	Private mblnMultipleWarehouse As Boolean = False	'allow multiple warehouse feature
	Private mstrWarehouses As String = ""				'Collection to hold warehouse records
	Private mstrDefaultWarehouse As String = ""			'used on orders of multiple warehouses

	''' <summary>
	''' Like mintModeIndex, this is a String holding "3", despite its integer-style name.
	''' </summary>
	Private mintLicenseTypeIndex As String = 3		'license type index value
	Private mstrLicenseType As String = "DEP-CALRODOR Express Pricing for Windows"		'license type value
	''' <summary>
	''' A String holding "0", despite its integer-style name.
	''' </summary>
	Private mintDistTypeIndex As String = 0			'Distributor type index value
	Private mstrDistType As String = "CALRODOR-CALRODOR User"		'Distributor type value
	Private mstrLicenseUser As String = ""				'license user
	Private mstrLicenseKey As String = ""				'license key
	Private mblnAutoUpdateFiles As Boolean = False		'auto update files
    Private mblnMultipleOpen As Boolean = False     'multiple instances of NorleNo can run
    Private mstrAuthUser As String = ""
    Private mstrAuthPass As String = ""
	Private mblnScreenRotate As Boolean = False		'rotate the screen during runtime
	Private mblnOrderTypesChanged As Boolean = False

	'library registry values
	Private mstrRegNmLibDoc1 As String = "LibDoc1"
	Private mstrRegNmLibFile1 As String = "LibFile1"
	Private mstrRegNmLibDoc2 As String = "LibDoc2"
	Private mstrRegNmLibFile2 As String = "LibFile2"
	Private mstrRegNmLibDoc3 As String = "LibDoc3"
	Private mstrRegNmLibFile3 As String = "LibFile3"

	'library variables
	Private mstrLibDoc1 As String = ""
	Private mstrLibFile1 As String = ""
	Private mstrLibDoc2 As String = ""
	Private mstrLibFile2 As String = ""
	Private mstrLibDoc3 As String = ""
	Private mstrLibFile3 As String = ""

	''' <summary>
	''' Declared without As, so this and the next three load paths are Object fields holding
	''' strings. Their defaults are fixed drive paths that do not follow StrCALRODORPath.
	''' </summary>
	Private mstrPathFileLoadText = mstrCALRODORPath & gstrPathSep & "DEItems.txt"		'item file (yet to be tabulated) to process and save using a text file to a database.
	Private mstrPathFileLoadCSV = mstrCALRODORPath & gstrPathSep & "DEItems.csv"		'item file (yet to be tabulated) to process and save using a text file to a database.
	Private mstrPathFileLoadOPL9728CSV = mstrCALRODORPath & gstrPathSep & "DATA.TXT"		'item file (yet to be tabulated) FROM OPL9728 device to process and save using a text file to a database.
	Private mstrPathFileLoadCS3070 = "I:\Scanned Barcodes\Barcodes.txt"		'item file (yet to be tabulated) to process and save using a text file to a database.
	''' <summary>
	''' An Object holding the text "True", not a Boolean. Code that reads it has to convert or
	''' compare it as a string.
	''' </summary>
	Private mstrMultItemAdd = "True"		'allow multiple items to be added to a new or selected order
	Private mstrRedDot As String = StrInstallPath & "RedDot.png"
	Private mstrGreenDot As String = StrInstallPath & "GreenDot.png"
	Private mblnSuperAdmin As Boolean = False		'Super Administrator
	Private mblnAdminMode As Boolean = False		'is NorleNo in Admin mode (Items file updates allowed)
	Private mstrColDevPort As String = "0"			'port of user selected collection device
	Private mintScanType As Integer = 0


	'screen values
	Private mstrRegNmSheets = "RSLSheets"			'Registry Name for Verify Screens
	Private mstrSheets As String = ""			'Collection to hold Verify Screens
	''' <summary>
	''' Declared without As, so it is an Object holding the registry name.
	''' </summary>
	Private mstrRegNmVersions = "RSLVersions"			'Registry Name for Verify Screen Versions
	Private mstrVersions As String = ""			'Collection to hold version numbers of Verify Screens
	''' <summary>
	''' -1 means no order number has been used yet.
	''' </summary>
	Private mintLastOrderNumber As Integer = -1		'last order no. used for an order
	''' <summary>
	''' -1 means no customer has been selected yet, the same value a ComboBox uses for no selection.
	''' </summary>
	Private mintCustomerCBOIndex As Integer = -1		'last customer selection utiliized
	Private mstrOrderRoute As String = ""		'selected route from Customer Selection Screen
	Private mstrOrderMessage As String = ""		'selected message from Pre-book Filter Screen
    ''' <summary>
    ''' Although named like a global, this is a private field on each settings object.
    ''' </summary>
    Private gstrHKEY = "HKEY_CURRENT_USER\SOFTWARE\SELTAVO\NorleNo\"

    Private mstrPDFOrder As String = mstrCALRODORPath & gstrPathSep & "NorleNoOrder.pdf"
	Private mstrPDFFilename As String = mstrCALRODORPath & gstrPathSep & "NorleNoQtyScans.pdf"
	Private mstrPDFLabel As String = mstrCALRODORPath & gstrPathSep & "Item.pdf"
	''' <summary>
	''' Unlike the Obj properties, these two are created as soon as each settings object is built,
	''' not on first use.
	''' </summary>
	Private mobjPDF As New ClsPDFSharp
	Private mobjPDFData As New ClsPDFData2

End Class
