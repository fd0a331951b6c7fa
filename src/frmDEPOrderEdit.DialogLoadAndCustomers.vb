' Prepares and shows the order-entry form as a modal dialog, either for a fresh order or for an
' existing order number. Both entry points run the same two setup phases: the first resets labels
' and fills the option lists and tabs according to ObjSettings, and the second loads customers,
' the header and total tabs and the optional panels before the dialog opens. The shared flag
' mblnLoading is raised in the first phase and lowered once customers and tabs are loaded, so the
' customer list's selection handler ignores changes raised while lists are being filled. Errors
' are kept in mstrError and shown through StrMessageBox or StrMessage.
Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    Public Sub Dialog_Load_New()
        Try

            ' The sound helper is created only once and reused by later calls; only this entry
            ' point creates it.
            If mclsSounds Is Nothing Then
                mclsSounds = New ClsSELTAVOSounds
            End If

            ' LoadBasicUIStuff raises mblnLoading and LoadMoreUIStuff lowers it, so the two must
            ' run in this order.
            LoadBasicUIStuff()
            Me.Text = "CALRODOR Express - New Order"
            If ObjSettings.BlnWriteToLog = True Then StrMessageBox("Loading- new order", 1)

            RefreshGridNew()

            LoadMoreUIStuff()

            Me.WindowState = FormWindowState.Maximized
            ' ShowDialog blocks until the form closes; an exception during setup is shown by the
            ' Catch below and the dialog never opens.
            Me.ShowDialog()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Public Sub Dialog_Load(pstrOrdNum As String)

        Try

            LoadBasicUIStuff()
            ' The number is stored before LoadPreviousOrder runs. A blank or whitespace-only value
            ' such as "  " takes the new-order branch.
            mstrOrdNum = pstrOrdNum
            If mstrOrdNum.Trim.Length > 0 Then
                Me.Text = "CALRODOR Express - Order Edit"
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("Loading- previous order", 1)
                If LoadPreviousOrder() = False Then
                    If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- previous order", 1)
                    ' The thrown message is whatever LoadPreviousOrder left in mstrError, so the
                    ' user sees the underlying cause and the dialog is not shown.
                    Throw New Exception(mstrError)
                End If
            Else
                Me.Text = "CALRODOR Express - New Order"
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("Loading- new order", 1)
                RefreshGridNew()
            End If


            LoadMoreUIStuff()


            ' Unlike the new-order path, the window state is left as it is rather than maximized.
            Me.ShowDialog()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' A list loader that fails only records a message in mstrError and setup continues, so a later
    ''' failure overwrites an earlier message; any exception here is swallowed.
    ''' </summary>
    Private Sub LoadBasicUIStuff()
        Try
            ' Raised so that selection events fired while the combo boxes fill are ignored by
            ' their handlers.
            mblnLoading = True
            StrMessage("", 0)

            lblItemDescription.Text = ""
            lblRtlPakDesc.Text = " "
            Me.LblQOH.Text = ""
            Me.LblQty.Text = ""
            ' A stored audio mode outside the list falls back to the first mode, so the setup
            ' below always runs.
            If My.Settings.AudioMode >= 0 AndAlso My.Settings.AudioMode < Me.CboAudioMode.Items.Count Then
                Me.CboAudioMode.SelectedIndex = My.Settings.AudioMode
            Else
                Me.CboAudioMode.SelectedIndex = 0
            End If


            ' Each loader reports failure by returning False rather than throwing, which is why
            ' the result is checked.
            If ObjSettings.LoadPrintFormatCBO(cboPrintFormat, 0) = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- Print Format", 1)
                mstrError = "Could not load print formats."
            End If

            If ObjSettings.LoadUnitCBO(cboUnit, 0) = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- Unit", 1)
                mstrError = "Could not load unit."
            End If

            If ObjSettings.LoadWarehouseCBO(cboWarehouse, 0) = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- Warehouse", 1)
                mstrError = "Could not warehouse."
            End If

            If ObjSettings.LoadReasonsCBO(cboDefReason) = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- reasons", 1)
                mstrError = "Could not reasons."
            End If

            If LoadClasses() = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- classes", 1)
                mstrError = "Could not classes."
            End If

            If ObjSettings.BlnMultipleWarehouse = True Then
                lblWarehouse.Visible = True
                cboWarehouse.Visible = True
            Else
                lblWarehouse.Visible = False
                cboWarehouse.Visible = False
            End If

            If ObjSettings.BlnCALRODOROffice = False Then
                ' The page is removed from the tab control rather than hidden.
                Me.TabControl1.TabPages.Remove(Me.TabPage3)
            End If

            btnVoids.Visible = ObjSettings.BlnVoidsReport

            ' The links tab stays only if at least one of these four options is on.
            If ObjSettings.BlnCompanyEmail = False AndAlso ObjSettings.BlnCALRODORConnect = False AndAlso ObjSettings.BlnCompanyWeb = False _
            AndAlso ObjSettings.BlnInfobate = False Then
                Me.TabControl1.TabPages.Remove(Me.TabPage2)
            End If


            If ObjSettings.BlnProductCatalog = True Then
                BtnCatalog.Enabled = True
            Else
                BtnCatalog.Enabled = False
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadMoreUIStuff()
        Try

            ' These three must succeed; any failure jumps to the outer Catch and skips the rest of
            ' the setup.
            If LoadCustomers() = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- customer tab", 1)
                Throw New Exception(mstrError)
            End If

            If LoadHeaderTab() = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- header tab", 1)
                Throw New Exception(mstrError)
            End If

            If LoadTotalTab() = False Then
                If ObjSettings.BlnWriteToLog = True Then StrMessageBox("*** Error Loading- total tab", 1)
                Throw New Exception(mstrError)
            End If
            ' Cleared only after the three loads succeed; the outer Catch also clears it, so a
            ' failed load does not leave the selection handlers muted.
            mblnLoading = False

            If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteCustomer Then
                ' The flag is already cleared, so this selection reaches the selection handler and
                ' loads the first customer's details; the customer controls are then locked.
                cboCustomer.SelectedIndex = 0
                chkShowAll.Visible = False
                btnCustSearch.Visible = False
                txtCustNo.Enabled = False
                cboCustomer.Enabled = False
                btnShowSC.Visible = False
                btnShowPC.Visible = False
                btnShowPH.Visible = False
                lblSCCnt.Visible = False
                lblPCCnt.Visible = False
                lblPHcnt.Visible = False
            Else
                chkShowAll.Visible = True
                btnCustSearch.Visible = True
                txtCustNo.Enabled = True
                cboCustomer.Enabled = True
                btnShowSC.Visible = True
                btnShowPC.Visible = True
                btnShowPH.Visible = True
                lblSCCnt.Visible = True
                lblPCCnt.Visible = True
                lblPHcnt.Visible = True
            End If

            ' Each optional panel is set up in its own Try, so a failure hides just that panel and
            ' setup carries on, with mstrError holding the last message.
            Try
                btnPrint.Visible = True
            Catch ex As Exception
                btnPrint.Visible = False
                mstrError = ex.Message
            End Try

            Try
                btnLabels.Visible = ObjSettings.BlnLabelPrinting
            Catch ex As Exception
                btnLabels.Visible = False
                mstrError = ex.Message
            End Try

            Try
                grpDC.Visible = ObjSettings.BlnCALRODORConnect
                lblDCSite.Text = strDCSite
                lblDCUser.Text = strDCUser

            Catch ex As Exception
                grpDC.Visible = False
                lblDCSite.Text = ""
                lblDCUser.Text = ""

                mstrError = ex.Message
            End Try

            'company site and email
            Try
                grpCompany.Visible = ObjSettings.BlnCompanyWeb
                grpCompanyEmail.Visible = ObjSettings.BlnCompanyEmail
                lblCompanySite.Text = strCompanySite
                lblCompanyEmail.Text = strCompanyEmail

            Catch ex As Exception
                grpCompany.Visible = False
                lblCompanySite.Text = ""
                lblCompanyEmail.Text = ""

                mstrError = ex.Message
            End Try

            Try
                grpInfobate.Visible = ObjSettings.BlnInfobate
                lblInfobateLink.Text = strInfobateLink

            Catch ex As Exception
                grpInfobate.Visible = False
                lblInfobateLink.Text = ""

                mstrError = ex.Message
            End Try


            'end company site and email


            'data put in order connect table.
            Try
                btnDORefresh.Enabled = ObjSettings.BlnCALRODOROffice
                LoadDOGrid()
            Catch ex As Exception
                btnDORefresh.Enabled = False
                mstrError = ex.Message
            End Try

            If ObjSettings.BlnWriteToLog = True Then StrMessageBox("Show Dialog", 1)

            chkQtyEntry.Checked = ObjSettings.BlnQtyEntry
            Me.chkAudio.Checked = ObjSettings.BlnAudioFeedback

            ' The earliest ship date allowed is tomorrow; for example, if today is the 10th, the
            ' 11th is the first date that can be picked.
            dtpShipDate.MinDate = DateAdd(DateInterval.Day, 1, Today.Date)

            ' When a customer is already filled in, focus goes straight to item entry.
            If Len(txtCustNo.Text) > 0 Then
                txtItemNo.Select()
            End If
            ' These checks run after the form is populated and before the dialog is shown by the
            ' caller.
            CheckForCustomerHistory()
            CheckForDeviceHistory()


            CheckForVoidsReport()

            CheckBatteryLife()


        Catch ex As Exception
            mblnLoading = False
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Labels are cleared first so that a failure partway leaves them blank rather than showing
    ''' stale counts; the integer counts are converted to text implicitly.
    ''' </summary>
    Private Function LoadClasses() As Boolean
        Try

            Me.lblCatCnt.Text = ""
            Me.lblSCCnt.Text = ""
            Me.lblPCCnt.Text = ""
            Me.lblPHcnt.Text = ""

            Me.lblCatCnt.Text = ObjSettings.ObjClasses.IntCategoryCount
            Me.lblSCCnt.Text = ObjSettings.ObjClasses.IntSalesClassCount
            Me.lblPCCnt.Text = ObjSettings.ObjClasses.IntProductClassCount
            Me.lblPHcnt.Text = ObjSettings.ObjClasses.IntProductHeadingCount

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function LoadPreviousOrder() As Boolean
        Try

            'show previous order

            RefreshGridNew()
            ' Prices are updated after the grid is refreshed, and only then is the order enabled
            ' for editing.
            UpdatePrices()

            EnableOrder(True)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Sub ChkShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAll.CheckedChanged


        ' The flag is raised only when no customer is shown, so a reload with a customer displayed
        ' lets the selection handler run and reload details.
        If cboCustomer.Text.Trim = "" Then
            mblnLoading = True
        End If
        LoadCustomers()
        ' Cleared unconditionally afterward, whichever branch was taken.
        mblnLoading = False
    End Sub

    Private Sub CboCustomer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomer.SelectedIndexChanged
        Try
            StrMessage("", 0)
            ' During loading, only the status message is cleared.
            If mblnLoading = True Then Exit Sub

            ' The display text has the form "customer:number" (built the same way in
            ' LoadCustomers), so "Name:1042" yields 1042; text without a colon throws and the
            ' Catch shows the message.
            Dim lngCustNum = Val(cboCustomer.Text.Split(":")(1))


            If LoadCustomerDetails(cboCustomer.Text) = False Then
                Throw New Exception(mstrError)
            End If

            If Len(txtCustNo.Text) > 0 Then
                txtItemNo.Select()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function LoadCustomers() As Boolean

        Try

            StrMessage("", 0)
            ' The order's current customer number is captured before reloading, because loading
            ' the list can change the selected customer.
            mstrPrevCustNum = ObjSettings.ObjSelOrder.StrCustNum

            ' The checkbox decides whether the full list is loaded, and the previous number is
            ' passed along with it.
            If ObjSettings.ObjCustomers.LoadCustomersWithPricing(Me.chkShowAll.Checked, mstrPrevCustNum) = False Then
                Throw New Exception("Failed to load customers, download files again if problem persists.")
            End If

            cboCustomer.DataSource = ObjSettings.ObjCustomers.Dt
            cboCustomer.DisplayMember = "NameNum"

            ' If the reload picked a different customer, the previous one is selected again and
            ' written back to the order.
            If mstrPrevCustNum.Trim.Length > 0 AndAlso ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> mstrPrevCustNum Then
                ObjSettings.ObjCustomers.SelectCustomer(mstrPrevCustNum)
                ObjSettings.ObjSelOrder.StrCustNum = mstrPrevCustNum
            End If

            If ObjSettings.ObjSelOrder.StrCustNum.Trim.Length > 0 Then
                ' Built to match the combo's display text, so FindString can locate the entry.
                Dim strCust = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer & ":" & ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                txtCustNo.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                If strCust.Trim.Length > 0 Then
                    Try
                        ' FindString does a prefix match and returns -1 when nothing matches,
                        ' which leaves the combo with no selection.
                        cboCustomer.SelectedIndex = cboCustomer.FindString(strCust)
                    Catch ex As Exception
                        cboCustomer.SelectedIndex = 0
                    End Try
                End If
            Else
                ' With no customer on the order, the combo is left empty.
                cboCustomer.SelectedIndex = -1
            End If
            cboCustomer.Select()
            Try
                ' A failure loading details is ignored, so the customer list still counts as
                ' loaded and the caller continues.
                LoadCustomerDetails(ObjSettings.ObjCustomers.ObjSelCustomer.StrNum)
            Catch ex As Exception

            End Try


            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
End Class
