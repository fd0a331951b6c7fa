' Drives the settings screens the way a user does: a form is opened, its controls are set, a
' button is clicked, and then a new ClsDEPSettings is loaded to show what a restart would read.
' Dialogs raised along the way go to a DialogWatcher, and its Seen list is asserted empty where a
' save must pass without a message. Tests that import from the host first point the shared
' ObjSettings at an FtpHost with UseInSettings. ObjSettings is shared by the forms and the tests,
' so some tests set its fields before a form opens, and others put values back afterwards for the
' tests that follow.
Imports System.Data.SQLite

''' <summary>
''' The settings screens (Initial Settings, Mode Settings with its login, Collection Device) and the
''' host INI import. "Restart" is a fresh ClsDEPSettings reading the same registry (this HOME).
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Show raises the form's Load, and DoEvents then processes pending messages, so the controls
    ''' are filled before the test sets them.
    ''' </summary>
    Private Shared Function OpenForm(Of T As {Form, New})() As T
        Dim frm As New T()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub InitialSettingsSavesNumberAndDeviceCodeForTheNextStart()
        Using w As New DialogWatcher()
            Dim frm = OpenForm(Of FrmDEPInitialSettings)()
            ' Mode index 1 with the salesman "None" is the combination that must read back as
            ' Customer Mode after the restart.
            frm.cboMode.SelectedIndex = 1
            frm.txtCustNo.Text = "123456"
            frm.txtSlsmnNo.Text = "None" ' the default salesman is no salesman: Customer Mode stays
            frm.cboDevice.SelectedItem = "C"
            frm.btnSave.PerformClick()
            frm.Close()
            Assert.Empty(w.Seen)
        End Using
        ' A new settings object reads the registry rather than the forms' shared ObjSettings, so
        ' these checks prove the values were written and not only held in memory.
        Dim objRestart As New ClsDEPSettings
        Assert.True(objRestart.LoadModeSettings(), objRestart.StrError)
        Assert.Equal("123456", objRestart.StrCustNo)
        Assert.Equal("C", objRestart.StrDeviceCode)
        Assert.Equal("Customer Mode", objRestart.StrMode)
    End Sub

    <Fact>
    Public Sub InitialSettingsImportsTheHostsCustomerINI()
        Using host As New FtpHost(), w As New DialogWatcher()
            host.UseInSettings()
            Dim frm = OpenForm(Of FrmDEPInitialSettings)()
            frm.cboMode.SelectedIndex = 1
            frm.txtCustNo.Text = "100001"
            frm.txtSlsmnNo.Text = "None"
            frm.btnImport.PerformClick()
            ' No C100001<device>.INI on the host, so the general Customer.INI is read.
            Assert.Equal("Sample Distributor", frm.lblDistributorName.Text)
            ' The import updates the shared ObjSettings at once. The restart below shows that it
            ' was also stored, including the reasons list.
            Assert.Equal(4, ObjSettings.IntScanType)
            Assert.Equal("2", ObjSettings.StrColDevPort)
            frm.Close()
        End Using
        Dim objRestart As New ClsDEPSettings
        Assert.True(objRestart.LoadCollectionDeviceSettings() AndAlso objRestart.LoadModeSettings(), objRestart.StrError)
        Assert.Equal(4, objRestart.IntScanType)
        Assert.Equal("2", objRestart.StrColDevPort)
        Assert.Equal("Damaged,Wrong Item", objRestart.StrReasons)
    End Sub

    <Fact>
    Public Sub InitialSettingsImportBackToWarehouse1UsesTheBaseItemFile()
        Using host As New FtpHost(), w As New DialogWatcher()
            host.UseInSettings()
            ' This is the host's general customer INI under the FtpHost root. Rewriting it between
            ' two imports makes each import read a different default warehouse.
            Dim strINI As String = Path.Combine(host.Root, "QDLS", "CALRODOREXP", "DEVICES", "Customer.INI")
            Dim frm = OpenForm(Of FrmDEPInitialSettings)()
            frm.cboMode.SelectedIndex = 1
            frm.txtCustNo.Text = "100001"
            frm.txtSlsmnNo.Text = "None"
            ' Keys and values in the host INI lines are separated by "^".
            File.WriteAllText(strINI, "[Mode Settings]" & vbCrLf & "DefaultWarehouse^3" & vbCrLf)
            frm.btnImport.PerformClick()
            Assert.Equal("ITEMS3", ObjSettings.StrImportItemFile)
            ' Going back to warehouse 1 must use the base file ITEMS, not ITEMS1, and the stored
            ' value must replace the earlier ITEMS3, as the restart shows.
            File.WriteAllText(strINI, "[Mode Settings]" & vbCrLf & "DefaultWarehouse^1" & vbCrLf)
            frm.btnImport.PerformClick()
            Assert.Equal("ITEMS", ObjSettings.StrImportItemFile)
            frm.Close()
        End Using
        Dim objRestart As New ClsDEPSettings
        Assert.True(objRestart.LoadHostSettings(), objRestart.StrError)
        Assert.Equal("ITEMS", objRestart.StrImportItemFile)
    End Sub

    <Fact>
    Public Sub CollectionDeviceSavesScanTypePortAndFileForTheNextStart()
        Using w As New DialogWatcher()
            Dim frm = OpenForm(Of FrmDEPCollection)()
            ' The text of entry 0 is checked so that index 1, chosen below, is known to be a
            ' different scan type.
            Assert.Equal("Opticon USB", frm.cboScanType.Items(0))
            frm.cboScanType.SelectedIndex = 1
            frm.txtPort.Text = "3"
            ' This path becomes StrPathFileLoadCS3070, the scanned-barcodes file that the scanner
            ' module and the hand-held unit class read from and clear.
            frm.txtCS3070PathFile.Text = "/media/scanner/Barcodes.txt"
            frm.chkMultItemAdd.Checked = True
            frm.btnSave.PerformClick()
            frm.Close()
            Assert.Empty(w.Seen)
        End Using
        Dim objRestart As New ClsDEPSettings
        Assert.True(objRestart.LoadCollectionDeviceSettings(), objRestart.StrError)
        Assert.Equal(1, objRestart.IntScanType)
        Assert.Equal("3", objRestart.StrColDevPort)
        Assert.Equal("/media/scanner/Barcodes.txt", objRestart.StrPathFileLoadCS3070)
        ' The check box is stored as the text "True", not as a Boolean.
        Assert.Equal("True", objRestart.StrMultItemAdd)
    End Sub

    <Fact>
    Public Sub ModeSettingsEditAsksForALoginThatRefuses()
        ' With admin mode off, Edit must go through the login dialog.
        ObjSettings.BlnAdminMode = False
        Dim strLogin As String = ""
        ' The handler acts only on the first FrmDEPLogin it sees, while strLogin is still empty.
        ' It types a user and password and presses OK. OK sets DialogResult to None and only
        ' rewrites the message, so the login stays visible, which the "|True" suffix records.
        Using w As New DialogWatcher(Function(f)
                                         Dim frmLogin = TryCast(f, FrmDEPLogin)
                                         If frmLogin Is Nothing OrElse strLogin <> "" Then Return False
                                         frmLogin.txtUser.Text = "admin"
                                         frmLogin.txtPassword.Text = "secret"
                                         frmLogin.btnOK.PerformClick()
                                         strLogin = frmLogin.lblMessage.Text & "|" & frmLogin.Visible
                                         ' True keeps the login open on this pass. On the next
                                         ' pass strLogin is set, so False is returned, the dialog
                                         ' is closed, and Edit's handler goes on with a refusal.
                                         Return True
                                     End Function)
            Dim frm = OpenForm(Of FrmDEPMode)()
            frm.btnEdit.PerformClick()
            Assert.StartsWith("Error : Sign-in refused", strLogin)
            Assert.EndsWith("|True", strLogin)
            ' After the refused login, Edit leaves saving and the mode group disabled and admin
            ' mode unchanged.
            Assert.False(frm.btnSave.Enabled)
            Assert.False(frm.grpMode.Enabled)
            Assert.False(ObjSettings.BlnAdminMode)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ModeSettingsSaveKeepsWarehousesAndReasonsForTheNextStart()
        ' These values are saved before the form opens, so the form loads them. Saving from the
        ' form must carry them through even though only the customer number is edited.
        ObjSettings.BlnMultipleWarehouse = True
        ObjSettings.StrWarehouses = "W1,W2"
        ObjSettings.BlnAllowCR = True
        ObjSettings.StrReasons = "DMG,LATE"
        Assert.True(ObjSettings.SaveModeSettings(), ObjSettings.StrError)
        ObjSettings.BlnAdminMode = True ' as after a granted login (BtnEdit_Click)
        Using w As New DialogWatcher()
            Dim frm = OpenForm(Of FrmDEPMode)()
            frm.btnEdit.PerformClick()
            Assert.True(frm.btnSave.Enabled)
            frm.txtCustNo.Text = "654321"
            frm.btnSave.PerformClick()
            frm.Close()
            ' Changing the customer number raises a customer-file out-of-date message, which the
            ' watcher records.
            Assert.Contains(w.Seen, Function(s) s.StartsWith("Customer File Out-Of-Date"))
        End Using
        Dim objRestart As New ClsDEPSettings
        Assert.True(objRestart.LoadModeSettings(), objRestart.StrError)
        Assert.Equal("654321", objRestart.StrCustNo)
        Assert.Equal("W1,W2", objRestart.StrWarehouses)
        Assert.Equal("DMG,LATE", objRestart.StrReasons)
    End Sub

    <Fact>
    Public Sub ModeSettingsTestReportsTheHostsReason()
        Using host As New FtpHost(), w As New DialogWatcher()
            host.UseInSettings()
            Dim frm = OpenForm(Of FrmDEPMode)()
            frm.btnTest.PerformClick()
            ' No device file waits on the host for this device, so the test cannot be sent.
            Assert.EndsWith("Could not download test file.", frm.lblMessage.Text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ModeSettingsRecreatesTheViews()
        Using w As New DialogWatcher()
            Dim frm = OpenForm(Of FrmDEPMode)()
            ' The recreate button sits on the third tab, which is selected before the click.
            frm.TabControl1.SelectedTab = frm.TabPage3
            frm.BtnRecreateViews.PerformClick()
            Assert.Equal("Views Created.", frm.lblMessage.Text)
            frm.Close()
        End Using
        ' The database is queried directly: all four grid views must be in sqlite_master after the
        ' rebuild.
        Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
            cnn.Open()
            Dim cmd = cnn.CreateCommand()
            cmd.CommandText = "select count(*) from sqlite_master where type = 'view' and name in ('COGrid','HOGrid','TOGrid','SOLinesGrid')"
            Assert.Equal(4L, CLng(cmd.ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub ModeSettingsCheckboxesFlagOrderTypesChanged()
        Using w As New DialogWatcher()
            Dim frm = OpenForm(Of FrmDEPMode)()
            ' The flag is cleared after Load has run, so only the toggle below can set it.
            ' Flipping the box from whatever state it has always raises a change.
            ObjSettings.BlnOrderTypesChanged = False
            frm.chkAllowLabels.Checked = Not frm.chkAllowLabels.Checked
            Assert.True(ObjSettings.BlnOrderTypesChanged)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ComboFillersListEachChoiceOnceAndKeepTheCurrentOne()
        ' A fresh object with only IntModeIndex set. Filling the combos must leave that index at 1
        ' and the license index at 3, with four distinct license entries and two distributor
        ' entries.
        Dim obj As New ClsDEPSettings
        obj.IntModeIndex = 1
        Dim cboMode As New ComboBox, cboLicense As New ComboBox, cboDist As New ComboBox
        Assert.True(obj.LoadModeCBO(cboMode))
        Assert.True(obj.LoadLicenseTypeCBO(cboLicense))
        Assert.True(obj.LoadDistTypeCBO(cboDist))
        Assert.Equal(1, obj.IntModeIndex)
        Assert.Equal(4, cboLicense.Items.Cast(Of String).Distinct().Count())
        Assert.Equal(2, cboDist.Items.Cast(Of String).Distinct().Count())
        Assert.Equal(3, obj.IntLicenseTypeIndex)
    End Sub

    <Fact>
    Public Sub ScreenRotateIsThereAfterTheNextStart()
        Dim obj As New ClsDEPSettings
        obj.BlnScreenRotate = True
        Assert.True(obj.SaveModeSettings(), obj.StrError)
        Dim objRestart As New ClsDEPSettings
        Assert.True(objRestart.LoadModeSettings(), objRestart.StrError)
        Assert.True(objRestart.BlnScreenRotate)
        ' The flag is saved back as off, so later tests reading the same registry start without
        ' rotation.
        obj.BlnScreenRotate = False
        obj.SaveModeSettings()
    End Sub

    <Fact>
    Public Sub LastOrderNumberLoadsWhenNoneIsStored()
        Dim obj As New ClsDEPSettings
        ' An empty stored last order number must still load, falling back to 111111.
        obj.SetRegistryValueWithEncryption("LastOrderNumber", "", "")
        Assert.True(obj.LoadDACordSettings(), obj.StrError)
        Assert.Equal(111111, obj.IntLastOrderNumber)
    End Sub

    <Fact>
    Public Sub DatabaseFollowsTheImportPath()
        Dim obj As New ClsDEPSettings
        obj.StrLocalImportPath = Path.Combine(Path.GetTempPath(), "imports")
        ' The database file is DEData.db inside whatever StrLocalImportPath is set to.
        Assert.Equal(Path.Combine(Path.GetTempPath(), "imports", "DEData.db"), obj.StrDBPathFile)
    End Sub

    <Fact>
    Public Sub StoredAppNameBecomesTheProgramsName()
        Dim obj As New ClsDEPSettings
        Try
            obj.SetRegistryValueWithEncryption("AppName", "Sample Express", "")
            Assert.True(obj.LoadHostSettings(), obj.StrError)
            Assert.Equal("Sample Express", gstrAppName)
        Finally
            obj.SetRegistryValueWithEncryption("AppName", "CALRODOR Express", "")
            gstrAppName = "CALRODOR Express"
        End Try
    End Sub
End Class
