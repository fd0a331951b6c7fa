''' <summary>
''' Form that shows, edits and saves mode, license and functionality settings held on the shared
''' ObjSettings object. LoadUI first resets every control through the Init routines. It then has
''' ObjSettings load its stored mode settings and copies them into the controls through the Display
''' routines, with mblnInitialLoad raised so the mode-tab handlers don't write back during that
''' pass. Controls stay locked until Edit passes the admin check or login dialog, and SaveUI copies
''' every control back into ObjSettings, persisting only when asked. Test, Recreate Views and
''' Activate first push the on-screen values into ObjSettings through SaveUI, then call its
''' host-server or database objects, and all feedback goes through StrMessage (label only) or
''' StrMessageBox (label plus message box).
''' </summary>
Public Class FrmDEPMode

    ''' <summary>
    ''' Last error text. Routines that return False leave their reason here, and callers raise it
    ''' again as New Exception(mstrError) so their own Catch shows it.
    ''' </summary>
    Private mstrError As String = ""

    ''' <summary>
    ''' Set by the mode, customer number and salesman number handlers. PerformSave reads it to warn
    ''' that the customer file must be downloaded again, and SetButtons(False) clears it.
    ''' </summary>
    Private mblnModeChanged As Boolean = False
    ''' <summary>
    ''' Set by the checkbox, device and sequence handlers and cleared by every SetButtons(False)
    ''' call.
    ''' </summary>
    Private mblnChanged As Boolean = False
    ''' <summary>
    ''' True while LoadUI fills the controls, and only the cboMode, txtCustNo and txtSlsmnNo
    ''' handlers check it. Flags that other handlers raise during loading are wiped by the
    ''' SetButtons(False) call at the end of LoadUI.
    ''' </summary>
    Private mblnInitialLoad As Boolean = True

    ''' <summary>
    ''' The two Try blocks are separate, so a failure in the layout or tablet setup is only shown on
    ''' the label and the settings are still loaded.
    ''' </summary>
    Private Sub FrmDEPMode_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            'Set the righthand corner of the form to the growing corner control 
            Dim seltavoControls As New ClsSELTAVOControls(Me)
            ' Runs before LoadUI calls LoadModeSettings, so it reads whatever BlnScreenRotate
            ' value ObjSettings already holds.
            InitTabletEvents()
        Catch ex As Exception
            ' A setup failure is shown in red on the label only, with no message box.
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

        '*****************************************
        'INITIALIZE USER INTERFACE
        '*****************************************
        Try
            StrMessage("")
            ' LoadUI already shows its own message box when it fails. On False, its text in
            ' mstrError is raised here and shown again by the Catch below.
            If Not LoadUI() Then Throw New Exception(mstrError)
            ' Replaces the ObjSettings.StrMessage text that LoadUI put on the label.
            StrMessage("Mode settings loaded.")
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Init fills the combo lists before Display selects items in them, and
    ''' LoadModeSettings runs before Display so the controls show the freshly loaded values. Returns
    ''' True on success; on failure it shows a box and returns False.
    ''' </summary>
    Private Function LoadUI() As Boolean
        Try
            StrMessage("") 'clear message
            ' Only the three mode-tab handlers honour this flag; every other change handler still
            ' fires while the controls are being filled.
            mblnInitialLoad = True 'set to suppress certain triggers

            '*****************************************
            'INITIALIZE VALUES
            '*****************************************
            InitModeTab()
            ' The Boolean results of the two Init routines are not checked. A failure there only
            ' leaves text in mstrError, and loading carries on.
            InitFunctionalityTab()

            '*****************************************
            'LOAD SETTINGS FROM REG/XML/DB
            '*****************************************
            If Not ObjSettings.LoadModeSettings Then Throw New Exception(ObjSettings.StrError)

            '*****************************************
            'POPULATE UI CONTROLS
            '*****************************************
            DisplayModeTab()
            ' The Display results are not checked either. A Display routine that throws stops at
            ' that control, and the controls after it keep their Init values.
            DisplayFunctionalityTab()
            StrMessage(ObjSettings.StrMessage)

            ' Locks the groups and clears mblnChanged and mblnModeChanged, so flags raised while
            ' the controls were being filled don't count as user edits.
            SetButtons(False)
            mblnInitialLoad = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
            ' Cleared on failure too, so that later user edits in the mode tab are tracked.
            mblnInitialLoad = False
            Return False
        End Try
    End Function

#Region "Mode Tab"

    ''' <summary>
    ''' Loads the three combo lists from ObjSettings and blanks the mode-tab fields. txtCustNo,
    ''' txtSlsmnNo, cboDevice and nudSeq are not reset here, so ClearExisting keeps their current
    ''' values when it saves.
    ''' </summary>
    Private Function InitModeTab() As Boolean
        Try
            ' A failed loader raises ObjSettings.StrError, which the Catch copies into mstrError
            ' before returning False. Any combos after the failed one are left unfilled.
            If Not ObjSettings.LoadModeCBO(cboMode) Then Throw New Exception(ObjSettings.StrError)
            If Not ObjSettings.LoadLicenseTypeCBO(cboLicenseType) Then Throw New Exception(ObjSettings.StrError)
            If Not ObjSettings.LoadDistTypeCBO(cboDistType) Then Throw New Exception(ObjSettings.StrError)
            lblDistributorName.Text = ""
            txtAltSRNos.Text = ""
            chkCALRODORConnect.Checked = False
            txtDCSite.Text = ""
            chkCompanyWeb.Checked = False
            txtCompanyWeb.Text = ""
            chkCompanyEmail.Checked = False
            txtCompanyEmail.Text = ""
            chkInfobatePortal.Checked = False
            txtInfobatePortal.Text = ""
            chkDOReporting.Checked = False
            txtDOSRPath.Text = ""
            chkVoidsReport.Checked = False
            ChkProdCat.Checked = False
            txtCorpCustNos.Text = ""
            ' Selects the license and distributor types from the values ObjSettings holds at this
            ' moment. During LoadUI this happens before LoadModeSettings runs.
            cboLicenseType.SelectedItem = ObjSettings.StrLicenseType
            cboDistType.SelectedItem = ObjSettings.StrDistType
            txtLicenseKey.Text = ""
            txtLicenseUser.Text = ""
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies ObjSettings values into the mode-tab controls. It depends on InitModeTab having
    ''' filled cboMode, cboLicenseType and cboDistType. A SelectedIndex outside a combo's item range
    ''' throws, which ends the copy at that control.
    ''' </summary>
    Private Function DisplayModeTab() As Boolean
        Try
            lblDistributorName.Text = ObjSettings.StrDistributorName
            cboMode.SelectedIndex = ObjSettings.IntModeIndex
            txtCustNo.Text = ObjSettings.StrCustNo
            txtSlsmnNo.Text = ObjSettings.StrSlsmnNo
            cboDevice.SelectedIndex = ObjSettings.IntDeviceIndex
            ' The sequence is stored as text. For example, "3" becomes 3D. Text that isn't
            ' numeric, or a value outside the control's Minimum and Maximum, throws here.
            nudSeq.Value = CDec(ObjSettings.StrRCVCode)
            txtAltSRNos.Text = ObjSettings.StrAltSRNos.Trim
            chkCALRODORConnect.Checked = ObjSettings.BlnCALRODORConnect
            ' The DC user is shown in brackets after the site. For example, site "abc" with user
            ' "u1" shows "abc(u1)", while a blank user shows just "abc".
            If ObjSettings.StrDCUser.Trim <> "" Then
                txtDCSite.Text = ObjSettings.StrDCSite & "(" & ObjSettings.StrDCUser & ")"
            Else
                txtDCSite.Text = ObjSettings.StrDCSite
            End If
            chkCompanyWeb.Checked = ObjSettings.BlnCompanyWeb
            txtCompanyWeb.Text = ObjSettings.StrCompanySite
            chkCompanyEmail.Checked = ObjSettings.BlnCompanyEmail
            txtCompanyEmail.Text = ObjSettings.StrCompanyEmail
            chkInfobatePortal.Checked = ObjSettings.BlnInfobate
            txtInfobatePortal.Text = ObjSettings.StrInfobateSite
            ' The DO reporting checkbox is bound to BlnCALRODOROffice here and in SaveUI.
            chkDOReporting.Checked = ObjSettings.BlnCALRODOROffice
            txtDOSRPath.Text = ObjSettings.StrDOSRPath
            chkVoidsReport.Checked = ObjSettings.BlnVoidsReport
            ChkProdCat.Checked = ObjSettings.BlnProductCatalog
            txtCorpCustNos.Text = ObjSettings.StrCorpCustNos
            cboLicenseType.SelectedItem = ObjSettings.StrLicenseType
            cboDistType.SelectedItem = ObjSettings.StrDistType
            txtLicenseKey.Text = ObjSettings.StrLicenseKey
            txtLicenseUser.Text = ObjSettings.StrLicenseUser
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ignored while loading. Otherwise it raises the mode-changed flag and writes the index into
    ''' ObjSettings at once. The value is persisted only when SaveModeSettings later runs.
    ''' </summary>
    Private Sub CboMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMode.SelectedIndexChanged
        Try
            If mblnInitialLoad Then Exit Sub
            mblnModeChanged = True
            ObjSettings.IntModeIndex = cboMode.SelectedIndex
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the mode combo: ignored during load, and otherwise the text goes straight
    ''' into ObjSettings and the customer-file warning is armed for the next save.
    ''' </summary>
    Private Sub TxtCustNo_TextChanged(sender As Object, e As EventArgs) Handles txtCustNo.TextChanged
        Try
            If mblnInitialLoad Then Exit Sub
            mblnModeChanged = True
            ObjSettings.StrCustNo = txtCustNo.Text
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the salesman number.
    ''' </summary>
    Private Sub TxtSlsmnNo_TextChanged(sender As Object, e As EventArgs) Handles txtSlsmnNo.TextChanged
        Try
            If mblnInitialLoad Then Exit Sub
            mblnModeChanged = True
            ObjSettings.StrSlsmnNo = txtSlsmnNo.Text
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

#End Region

#Region "Functionality Tab"

    ''' <summary>
    ''' Clears the functionality tab. Both list boxes get an empty DataTable with no columns until
    ''' DisplayFunctionalityTab replaces it.
    ''' </summary>
    Private Function InitFunctionalityTab() As Boolean
        Try
            chkMultipleWarehouse.Checked = False
            lbxWarehouses.DataSource = New DataTable
            txtDefWhse.Text = ""
            txtWhseFile.Text = ""
            chkAllowedCR.Checked = False
            lbxCreditReasons.DataSource = New DataTable
            chkDefaultCreditToUM1.Checked = False
            chkClearScanner.Checked = False
            chkUnit1.Checked = False
            chkUnit2.Checked = False
            chkUnit3.Checked = False
            chkUnit4.Checked = False
            chkAllowPriceChg.Checked = False
            chkAllowLabels.Checked = False
            chkAllowRoutes.Checked = False
            chkAutoUpdateFiles.Checked = False
            chkAllowRetailInv.Checked = False
            chkAllowPrebooks.Checked = False
            chkAllowPO.Checked = False
            chkScreenRotate.Checked = False
            chkShowPricing.Checked = False
            ChkOrdEntryV2.Checked = False
            chkLabelPrinting.Checked = False
            chkAllowAutoLabels.Checked = False
            txtSheets.Text = ""
            txtVersions.Text = ""
            txtCatsToExclude.Text = ""
            chkUseClasses.Checked = False
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies ObjSettings values into the functionality tab. The two list boxes are bound to
    ''' one-column tables built from comma-separated strings, and DisplayMember names that column.
    ''' </summary>
    Private Function DisplayFunctionalityTab() As Boolean
        Try
            chkMultipleWarehouse.Checked = ObjSettings.BlnMultipleWarehouse
            ' LoadWarehouses checks ObjSettings.BlnMultipleWarehouse rather than the checkbox, so
            ' the list follows the loaded setting.
            lbxWarehouses.DataSource = LoadWarehouses(ObjSettings.StrWarehouses.Trim)
            lbxWarehouses.DisplayMember = "Warehouse"
            txtDefWhse.Text = ObjSettings.StrDefaultWarehouse
            txtWhseFile.Text = ObjSettings.StrItemFile
            chkAllowedCR.Checked = ObjSettings.BlnAllowCR
            chkDefaultCreditToUM1.Checked = ObjSettings.BlnDefaultCreditsToUM1
            lbxCreditReasons.DataSource = LoadCreditReasons(ObjSettings.StrReasons.Trim)
            lbxCreditReasons.DisplayMember = "Reason"
            chkClearScanner.Checked = ObjSettings.BlnClearScanner
            chkUnit1.Checked = ObjSettings.BlnAllowUnit1
            chkUnit2.Checked = ObjSettings.BlnAllowUnit2
            chkUnit3.Checked = ObjSettings.BlnAllowUnit3
            chkUnit4.Checked = ObjSettings.BlnAllowUnit4
            chkAllowLabels.Checked = ObjSettings.BlnAllowLabels
            chkAllowRetailInv.Checked = ObjSettings.BlnAllowRetailInv
            chkAllowPrebooks.Checked = ObjSettings.BlnAllowPrebooks
            chkAllowPriceChg.Checked = ObjSettings.BlnAllowPriceChg
            chkAllowRoutes.Checked = ObjSettings.BlnAllowRoutes
            chkAllowPO.Checked = ObjSettings.BlnAllowPOs
            chkAutoUpdateFiles.Checked = ObjSettings.BlnAutoUpdateFiles
            chkScreenRotate.Checked = ObjSettings.BlnScreenRotate
            chkShowPricing.Checked = ObjSettings.BlnShowPricing
            ChkOrdEntryV2.Checked = ObjSettings.BlnOrdEntryV2
            chkLabelPrinting.Checked = ObjSettings.BlnLabelPrinting
            chkAllowAutoLabels.Checked = ObjSettings.BlnAllowAutoLabels
            txtSheets.Text = ObjSettings.StrSheets
            txtVersions.Text = ObjSettings.StrVersions
            txtCatsToExclude.Text = ObjSettings.StrCatsToExclude
            chkUseClasses.Checked = ObjSettings.BlnCALRODORClasses
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-column "Reason" table with one row per comma-separated piece. Rows are added
    ''' only when BlnAllowCR is set and the string isn't empty; otherwise the table has zero rows.
    ''' For example, "DMG,EXP" gives two rows, and "A,,B" gives three rows, one of them empty.
    ''' </summary>
    Private Function LoadCreditReasons(ByVal pstrReasons As String) As DataTable
        Dim dt As New DataTable
        Try
            If dt.Columns.Count = 0 Then
                dt.Columns.Add("Reason")
            End If

            If ObjSettings.BlnAllowCR AndAlso pstrReasons.Length > 0 Then
                ' Pieces are not trimmed; only the whole string is trimmed by the caller. So "A,
                ' B" gives the rows "A" and " B".
                Dim lstReasons As String() = pstrReasons.Split(","c)

                For intCnt As Integer = 0 To lstReasons.Length - 1
                    Dim dr As DataRow = dt.Rows.Add()
                    dr("Reason") = lstReasons(intCnt)
                Next
            End If
            Return dt
        Catch ex As Exception
            ' On error, the table is returned with whatever rows were added before the failure.
            mstrError = ex.Message
            Return dt
        End Try
    End Function

    ''' <summary>
    ''' Same as LoadCreditReasons, but the column is "Warehouse" and rows depend on
    ''' BlnMultipleWarehouse. For example, "01,02" gives rows "01" and "02".
    ''' </summary>
    Private Function LoadWarehouses(ByVal pstrWarehouses As String) As DataTable
        Dim dt As New DataTable
        Try
            If dt.Columns.Count = 0 Then
                dt.Columns.Add("Warehouse")
            End If

            If ObjSettings.BlnMultipleWarehouse AndAlso pstrWarehouses.Length > 0 Then
                Dim lstWarehouses As String() = pstrWarehouses.Split(","c)

                For intCnt As Integer = 0 To lstWarehouses.Length - 1
                    Dim dr As DataRow = dt.Rows.Add()
                    dr("Warehouse") = lstWarehouses(intCnt)
                Next
            End If
            Return dt
        Catch ex As Exception
            mstrError = ex.Message
            Return dt
        End Try
    End Function

#End Region

#Region "Button Functions (Save/Cancel/Test/Edit)"

    ''' <summary>
    ''' True switches to edit mode and False to view mode. The Cancel button text set here also
    ''' marks the state, because PerformCancel closes the form only when the text is "E&amp;xit".
    ''' </summary>
    Private Sub SetButtons(ByVal pblnChange As Boolean)
        Try
            If pblnChange Then

                grpMode.Enabled = True
                grpLicense.Enabled = True

                ' Without super-admin rights, the mode combo and the license group stay disabled
                ' while the rest of grpMode is editable.
                If ObjSettings.BlnSuperAdmin Then
                    grpMode.Enabled = True
                    grpLicense.Enabled = True
                Else
                    cboMode.Enabled = False
                    grpLicense.Enabled = False
                End If

                btnEdit.Enabled = False
                btnSave.Enabled = True
                btnCancel.Enabled = True
                btnCancel.Text = "&Cancel"
            Else
                ' View mode disables all four groups.
                grpMode.Enabled = False
                grpLicense.Enabled = False
                grpOtherFunc.Enabled = False
                grpScanning.Enabled = False

                btnEdit.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = True
                btnCancel.Text = "E&xit"
                ' Both change flags are cleared on every return to view mode: after load, save and
                ' cancel.
                mblnModeChanged = False
                mblnChanged = False
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the next three also set ObjSettings.BlnOrderTypesChanged. CheckedChanged
    ''' fires whenever the value changes, including changes made by Init and Display, so loading a
    ''' True setting raises these flags as well.
    ''' </summary>
    Private Sub ChkAllowedCR_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowedCR.CheckedChanged
        Try
            mblnChanged = True
            ObjSettings.BlnOrderTypesChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAllowLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowLabels.CheckedChanged
        Try
            mblnChanged = True
            ObjSettings.BlnOrderTypesChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAllowRetailInv_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowRetailInv.CheckedChanged
        Try
            mblnChanged = True
            ObjSettings.BlnOrderTypesChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAllowPrebooks_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowPrebooks.CheckedChanged
        Try
            mblnChanged = True
            ObjSettings.BlnOrderTypesChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The unit, price, route, PO, warehouse, scanner and auto-update checkboxes only mark
    ''' mblnChanged. Their values reach ObjSettings only through SaveUI.
    ''' </summary>
    Private Sub ChkUnit1_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnit1.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkUnit2_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnit2.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkUnit3_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnit3.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkUnit4_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnit4.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAllowPriceChg_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowPriceChg.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAllowRoutes_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowRoutes.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAllowPO_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowPO.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkMultipleWarehouse_CheckedChanged(sender As Object, e As EventArgs) Handles chkMultipleWarehouse.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkClearScanner_CheckedChanged(sender As Object, e As EventArgs) Handles chkClearScanner.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub ChkAutoUpdateFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoUpdateFiles.CheckedChanged
        Try
            mblnChanged = True
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' Writes both the index and the displayed text into ObjSettings at once. There is no
    ''' mblnInitialLoad check, so this also runs when DisplayModeTab sets the index.
    ''' </summary>
    Private Sub CboDevice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDevice.SelectedIndexChanged
        Try
            mblnChanged = True
            ObjSettings.IntDeviceIndex = cboDevice.SelectedIndex
            ObjSettings.StrDeviceCode = cboDevice.Text
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the numeric value back as text. For example, 3D becomes "3", which is the form
    ''' DisplayModeTab reads with CDec.
    ''' </summary>
    Private Sub NudSeq_ValueChanged(sender As Object, e As EventArgs) Handles nudSeq.ValueChanged
        Try
            mblnChanged = True
            ObjSettings.StrRCVCode = CStr(nudSeq.Value)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other checkboxes, this one also writes its value into ObjSettings at once.
    ''' </summary>
    Private Sub ChkAllowAutoLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowAutoLabels.CheckedChanged
        Try
            mblnChanged = True
            ObjSettings.BlnAllowAutoLabels = chkAllowAutoLabels.Checked
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' SaveUI(False) copies the on-screen values into ObjSettings without persisting them, so the
    ''' test uses unsaved edits. The cursor is reset on both the success and error paths.
    ''' </summary>
    Private Sub BtnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Try
            StrMessage("")
            Me.Cursor = Cursors.WaitCursor

            If Not SaveUI(False) Then Throw New Exception(mstrError)

            If Not ObjSettings.ObjHostServer.TestDeviceCnn Then Throw New Exception(ObjSettings.ObjHostServer.StrError)
            StrMessageBox("Test file sent.")

            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the screen values without persisting, drops the views, then creates four views in
    ''' order. A failed create step leaves the views before it created and those after it missing.
    ''' Each message box waits for the user before the next step.
    ''' </summary>
    Private Sub BtnRecreateViews_Click(sender As Object, e As EventArgs) Handles BtnRecreateViews.Click
        Try
            StrMessage("")
            Me.Cursor = Cursors.WaitCursor
            If Not SaveUI(False) Then Throw New Exception(mstrError)
            If Not ObjSettings.ObjDatabase.DropViews Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            StrMessageBox("Views Dropped.")
            If Not ObjSettings.ObjDatabase.CreateCOGridView Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            If Not ObjSettings.ObjDatabase.CreateHOGridView Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            If Not ObjSettings.ObjDatabase.CreateTOGridView Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            If Not ObjSettings.ObjDatabase.CreateSOLinesGridView Then Throw New Exception(ObjSettings.ObjDatabase.StrError)
            StrMessageBox("Views Created.")
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            PerformSave()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Persists the screen values with SaveUI(True). If a mode-tab field was edited, it warns about
    ''' the customer file, then returns to view mode.
    ''' </summary>
    Private Sub PerformSave()
        Try
            StrMessage("") 'clear message

            If Not SaveUI(True) Then Throw New Exception(mstrError)
            If mblnModeChanged Then
                MsgBox("If you made changes to the customer or salesman number, you'll need to download a fresh " &
                    "customer file. ", MsgBoxStyle.OkOnly, "Customer File Out-Of-Date")
            End If
            StrMessage(ObjSettings.StrMessage)

            SetButtons(False)
            mblnModeChanged = False
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            PerformCancel()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form when the button reads "E&amp;xit"; otherwise it only relocks the controls.
    ''' The edited values stay in the controls, and values already pushed by the handlers stay in
    ''' ObjSettings.
    ''' </summary>
    Private Sub PerformCancel()
        Try
            StrMessage("") 'clear message

            If btnCancel.Text = "E&xit" Then
                Me.Close()
            Else
                SetButtons(False)
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Copies every control into ObjSettings, and calls SaveModeSettings only when
    ''' pblnSaveToRegistry is True. The warehouse and credit-reason lists are not written back, so
    ''' their strings keep their loaded values. On failure it shows its own box and returns False.
    ''' </summary>
    Private Function SaveUI(ByVal pblnSaveToRegistry As Boolean) As Boolean
        Try
            StrMessage("")
            ObjSettings.IntModeIndex = cboMode.SelectedIndex
            ' The customer and salesman numbers, sheets and versions are stored as typed, while
            ' most other text fields are trimmed.
            ObjSettings.StrCustNo = txtCustNo.Text
            ObjSettings.StrSlsmnNo = txtSlsmnNo.Text
            ObjSettings.IntDeviceIndex = cboDevice.SelectedIndex
            ObjSettings.StrDeviceCode = cboDevice.Text
            ObjSettings.StrRCVCode = CStr(nudSeq.Value)
            ObjSettings.StrLicenseKey = txtLicenseKey.Text.Trim
            ' The license user is stored untrimmed, unlike the license key above.
            ObjSettings.StrLicenseUser = txtLicenseUser.Text.ToString
            ObjSettings.StrAltSRNos = txtAltSRNos.Text.Trim
            ObjSettings.BlnCALRODORConnect = chkCALRODORConnect.Checked
            ObjSettings.StrDCSite = txtDCSite.Text.Trim
            ' A blank DC site also blanks the DC user and password, so no DC credentials are kept
            ' without a site.
            If ObjSettings.StrDCSite.Trim = "" Then
                ObjSettings.StrDCUser = ""
                ObjSettings.StrDCPass = ""
            End If
            ObjSettings.BlnCompanyWeb = chkCompanyWeb.Checked
            ObjSettings.StrCompanySite = txtCompanyWeb.Text.Trim
            ObjSettings.BlnCompanyEmail = chkCompanyEmail.Checked
            ObjSettings.StrCompanyEmail = txtCompanyEmail.Text.Trim
            ObjSettings.BlnInfobate = chkInfobatePortal.Checked
            ObjSettings.StrInfobateSite = txtInfobatePortal.Text.Trim
            ObjSettings.BlnCALRODOROffice = chkDOReporting.Checked 'reusing this old attribute
            ObjSettings.BlnVoidsReport = chkVoidsReport.Checked
            ObjSettings.BlnProductCatalog = ChkProdCat.Checked
            ObjSettings.StrCorpCustNos = txtCorpCustNos.Text.Trim
            ObjSettings.BlnMultipleWarehouse = chkMultipleWarehouse.Checked
            ObjSettings.BlnAllowCR = chkAllowedCR.Checked
            ObjSettings.BlnDefaultCreditsToUM1 = chkDefaultCreditToUM1.Checked
            ObjSettings.BlnAllowPriceChg = chkAllowPriceChg.Checked
            ObjSettings.BlnAllowLabels = chkAllowLabels.Checked
            ObjSettings.BlnAllowRoutes = chkAllowRoutes.Checked
            ObjSettings.BlnAllowRetailInv = chkAllowRetailInv.Checked
            ObjSettings.BlnAllowPrebooks = chkAllowPrebooks.Checked
            ObjSettings.BlnAllowPOs = chkAllowPO.Checked
            ObjSettings.BlnAutoUpdateFiles = chkAutoUpdateFiles.Checked
            ObjSettings.BlnScreenRotate = chkScreenRotate.Checked
            ObjSettings.BlnLabelPrinting = chkLabelPrinting.Checked
            ObjSettings.BlnAllowAutoLabels = chkAllowAutoLabels.Checked
            ObjSettings.StrSheets = txtSheets.Text
            ObjSettings.StrVersions = txtVersions.Text
            ObjSettings.BlnClearScanner = chkClearScanner.Checked
            ObjSettings.BlnAllowUnit1 = chkUnit1.Checked
            ObjSettings.BlnAllowUnit2 = chkUnit2.Checked
            ObjSettings.BlnAllowUnit3 = chkUnit3.Checked
            ObjSettings.BlnAllowUnit4 = chkUnit4.Checked
            ObjSettings.BlnCALRODORClasses = chkUseClasses.Checked
            ObjSettings.StrCatsToExclude = txtCatsToExclude.Text.Trim
            ObjSettings.BlnShowPricing = chkShowPricing.Checked
            ObjSettings.BlnOrdEntryV2 = ChkOrdEntryV2.Checked
            ' Only when persisting is ObjSettings.StrError raised on failure; the False path above
            ' only fills the properties in memory.
            If pblnSaveToRegistry Then
                If Not ObjSettings.SaveModeSettings Then Throw New Exception(ObjSettings.StrError)
            End If
            StrMessage(ObjSettings.StrMessage)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' If admin mode is already set, it switches straight to edit mode. Otherwise it asks
    ''' FrmDEPLogin, and an OK result unlocks the form and sets BlnAdminMode, so later Edit clicks
    ''' skip the dialog.
    ''' </summary>
    Private Sub BtnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Try
            StrMessage("") 'clear message

            If ObjSettings.BlnAdminMode Then
                StrMessage("Currently in Administrative mode.")
                SetButtons(True)
                Exit Sub
            End If

            If ObjSettings.BlnAdminMode Then
                SetButtons(True)
            Else
                ' Any dialog result other than OK keeps the form in view mode.
                Dim oFrm As New FrmDEPLogin
                If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    SetButtons(True)
                    ObjSettings.BlnAdminMode = True
                Else
                    SetButtons(False)
                End If
            End If
            cboMode.Focus()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Clears and persists the current settings, activates the account, initializes the settings
    ''' file on the host, then reloads the UI. Each step runs only after the one before it succeeds,
    ''' and any failure is shown in a message box.
    ''' </summary>
    Private Sub BtnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        Try
            StrMessage("")
            Me.Cursor = Cursors.WaitCursor

            ' ClearExisting writes the cleared settings to storage before activation is tried, so
            ' a later failure leaves the stored settings cleared.
            If Not ClearExisting() Then Throw New Exception("Couldn't clear existing settings, uncheck and try again")

            If ObjSettings.ObjHostServer.ActivateAccount Then
                StrMessage("Account activated.")
            Else
                Throw New Exception("Problem activating account. " & ObjSettings.ObjHostServer.StrError)
            End If

            If ObjSettings.ObjHostServer.InitializeINI Then
                StrMessageBox("Account activated and settings initialized.")
                ' LoadUI reports its own errors, so its result isn't checked here.
                LoadUI()
            Else
                Throw New Exception("Problem initializing your account, contact the distributor for options. " &
                                    ObjSettings.ObjHostServer.StrError)
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message

            StrMessageBox(mstrError, 1)
        Finally
            ' The Finally block resets the cursor on success and failure alike.
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' First tries to open the support document, and on any error falls back to the PDF installed
    ''' under StrInstallPath. That path is built by plain concatenation, so StrInstallPath must end
    ''' with a separator: install path P gives P &amp; "DEPHelp" &amp; gstrPathSep &amp;
    ''' "DEPModeSettings.pdf".
    ''' </summary>
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Dim strFile As String = ObjSettings.StrInstallPath & "DEPHelp" & gstrPathSep & "DEPModeSettings.pdf"

            ' For example, "...\Start.pdf" becomes "...\ZALVERIA-ModeSettings.pdf". Replace changes
            ' every occurrence of the text.
            Dim strSupportPath As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-ModeSettings.pdf")

            Try
                System.Diagnostics.Process.Start(strSupportPath)
            Catch ex As Exception
                mstrError = ex.Message
                ' If the fallback file is missing, the error raised here is shown in red on the
                ' label, with no message box.
                If IO.File.Exists(strFile) Then
                    System.Diagnostics.Process.Start(strFile)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        Try
            ' Hover text is removed again by the MouseLeave handler below.
            StrMessage("Click to display help in PDF format.  Adobe reader will be needed to view the help file.")
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub

    Private Sub BtnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        Try
            lblMessage.Text = ""
        Catch ex As Exception
            StrMessage("")
        End Try
    End Sub


#Region "String Messages (StrMessage/StrMessage Box)"

    ''' <summary>
    ''' A pintColor above zero marks an error: red text with an "Error : " prefix. A blank error
    ''' message leaves the label text as it was but still turns it red. With zero, the text is shown
    ''' in black, and blank clears the label. For example, ("x", 1) shows "Error : x" in red.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        Dim oColor As Color = Color.Black

        If pintColor > 0 Then
            oColor = Color.Red
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
            lblMessage.ForeColor = oColor
            Exit Sub
        End If

        If pstrMessage.Trim.Length > 0 Then
            lblMessage.Text = pstrMessage
        Else
            lblMessage.Text = ""
        End If
        lblMessage.ForeColor = oColor
    End Sub

    ''' <summary>
    ''' Blank text does nothing at all. Otherwise the text goes on the label and into a message box
    ''' whose title ends in " - Error" or " - Message". The label colour isn't changed, so it keeps
    ''' whatever StrMessage last set.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)

        If pstrMessage.Trim.Length = 0 Then Exit Sub

        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
            Exit Sub
        End If

        lblMessage.Text = pstrMessage
        MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
    End Sub

#End Region

#Region "Tablet-Specific Functions"

    ''' <summary>
    ''' Subscribes to the system display-change event only when BlnScreenRotate is set. The
    ''' "Initializing" text stays on the label until the next message.
    ''' </summary>
    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            If Not ObjSettings.BlnScreenRotate Then Exit Sub
            AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each display-settings change while subscribed, and shows the orientation that
    ''' gobjSettings reports.
    ''' </summary>
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        Try
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation)
            System.Windows.Forms.Screen.GetBounds(System.Windows.Forms.Screen.PrimaryScreen.Bounds)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Resets both tabs to their Init values and persists the result with SaveUI(True). Fields that
    ''' the Init routines don't touch (customer number, salesman number, device and sequence) are
    ''' saved with their current values. On failure it returns False with mstrError set, after
    ''' SaveUI has already shown a box.
    ''' </summary>
    Private Function ClearExisting() As Boolean
        Try
            InitModeTab()
            InitFunctionalityTab()

            If Not SaveUI(True) Then Throw New Exception(mstrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region

End Class
