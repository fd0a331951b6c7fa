' Handles the order edit form's header edits, product search filter modes, modal history and
' search popups, and the CALRODOR Office file list and links. Edits to the message, default reason
' and ship date go through change methods on ObjSettings.ObjSelOrder. When a change succeeds, the
' order object is discarded and reloaded by its id. mblnLoading separates values set while the
' form is filled from edits made by the user. The filter buttons set mintFilterBy and rebind
' cboCategories, whose selection sets mstrFilterBy. Each popup is created when needed, shown
' modally, then disposed and cleared, so every open builds a new form.
Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

#Region "Control Events"

    Private Sub TxtMessage_Validated(sender As Object, e As System.EventArgs) Handles txtMessage.Validated

        Try

            ' Compares against the trimmed text, so only whitespace added around an unchanged
            ' message (stored "abc", typed "abc ") saves nothing and does not reload.
            If ObjSettings.ObjSelOrder.StrMessage <> txtMessage.Text.Trim() Then
                ' On a failed change the existing order object is kept untouched; the only
                ' feedback is the beep.
                If Not ObjSettings.ObjSelOrder.ChangeMessage(txtMessage.Text.Trim()) Then
                    PlayBeep()
                Else
                    ' The id is read before Cleanup because the old object is discarded and the
                    ' new ClsSQLOrder is filled from this id alone.
                    Dim intId As Integer = ObjSettings.ObjSelOrder.IntOrderID
                    ObjSettings.ObjSelOrder.Cleanup()
                    ObjSettings.ObjSelOrder = Nothing
                    ObjSettings.ObjSelOrder = New ClsSQLOrder
                    ObjSettings.ObjSelOrder.LoadOrder(intId)
                End If
            End If

        Catch ex As Exception
            ' Errors are both stored in mstrError and shown through StrMessage with level 1.
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Sub CboWarehouse_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboWarehouse.SelectedIndexChanged

        Try

            ' While the form is loading, selections made by code are not treated as a warehouse
            ' change by the user.
            If Not mblnLoading Then
                If cboWarehouse.Text <> ObjSettings.StrDefaultWarehouse Then
                    ' A warehouse is locked once the order has any line in dgLines; with zero
                    ' lines the new choice becomes the default for the session.
                    If dgLines.Rows.Count() > 0 Then
                        MsgBox("Warehouse cannot be changed once lines are added to the order.  Create a new order or delete the existing lines.", MsgBoxStyle.Information, "Warehouse Change Not Allowed")
                        ' Setting Text back raises this handler again, but then the text equals
                        ' StrDefaultWarehouse and the inner test fails, so it does not loop.
                        cboWarehouse.Text = ObjSettings.StrDefaultWarehouse
                    Else
                        ObjSettings.StrDefaultWarehouse = cboWarehouse.Text
                    End If
                End If
            End If

        Catch ex As Exception
            ' Unlike the other handlers, a failure here is only recorded in mstrError and no
            ' message is shown.
            mstrError = ex.Message
        End Try

    End Sub

    Private Sub CboDefReason_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboDefReason.SelectedIndexChanged

        Try

            ' While loading, the combo is synced to the order instead of writing to it: the first
            ' item whose first character equals StrDefaultCR is selected (code "B" matches an item
            ' text starting "B").
            If mblnLoading Then
                For I = 0 To cboDefReason.Items.Count - 1
                    If ObjSettings.ObjSelOrder.StrDefaultCR = cboDefReason.Items(I).ToString.Substring(0, 1) Then
                        ' Setting SelectedIndex re-raises this event while mblnLoading is still
                        ' set; the second pass selects the same index and raises no further
                        ' change.
                        cboDefReason.SelectedIndex = I
                        Exit For
                    End If
                Next
            ElseIf ObjSettings.ObjSelOrder.StrDefaultCR <> cboDefReason.Text.Trim().Substring(0, 1) Then
                If Not ObjSettings.ObjSelOrder.ChangeReason(cboDefReason.Text.Trim().Substring(0, 1)) Then
                    PlayBeep()
                Else
                    Dim intId As Integer = ObjSettings.ObjSelOrder.IntOrderID
                    ObjSettings.ObjSelOrder.Cleanup()
                    ObjSettings.ObjSelOrder = Nothing
                    ObjSettings.ObjSelOrder = New ClsSQLOrder
                    ObjSettings.ObjSelOrder.LoadOrder(intId)
                    ' The grid refresh and price update run only after a successful change and
                    ' reload, never on a failed or unchanged reason.
                    RefreshGridNew()
                    UpdatePrices()
                End If
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Sub DtpShipDate_ValueChanged(sender As Object, e As System.EventArgs) Handles dtpShipDate.ValueChanged

        Try

            ' Ship date edits apply only to orders of type DO_NEW; for any other type the picker's
            ' changes are ignored here.
            If ObjSettings.ObjSelOrder.IntType = ENUM_ORDER_TYPE.DO_NEW Then
                If mblnLoading Then
                    ' StrShipDate is held as six-character MMddyy text; inserting "20" at index 4
                    ' puts a century before the two-digit year, giving MMdd20yy, which ParseExact
                    ' reads with the invariant culture.
                    dtpShipDate.Value = Date.ParseExact(ObjSettings.ObjSelOrder.StrShipDate.Insert(4, "20"), "MMddyyyy", Globalization.CultureInfo.InvariantCulture)
                Else
                    ' The picker value is formatted back to MMddyy, so the comparison and the
                    ' stored value use the same six-character form.
                    Dim strDate As String = dtpShipDate.Value.ToString("MMddyy")
                    If ObjSettings.ObjSelOrder.StrShipDate <> strDate Then
                        If Not ObjSettings.ObjSelOrder.ChangeShipDate(strDate) Then
                            PlayBeep()
                        Else
                            Dim intId As Integer = ObjSettings.ObjSelOrder.IntOrderID
                            ObjSettings.ObjSelOrder.Cleanup()
                            ObjSettings.ObjSelOrder = Nothing
                            ObjSettings.ObjSelOrder = New ClsSQLOrder
                            ObjSettings.ObjSelOrder.LoadOrder(intId)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

#End Region

#Region "Product Search"

    Private Sub CboCategories_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        Try

            ' The first column of the bound row becomes the filter value; this also fires when a
            ' button handler assigns a new DataSource. With no selected row the cast gives Nothing
            ' and indexing throws, which is caught.
            mstrFilterBy = CType(cboCategories.SelectedItem, DataRowView)(0)

        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Returns True whether or not the sales classes loaded; False comes only from an exception. On
    ''' a failed load the combo is bound to an empty table and disabled.
    ''' </summary>
    Private Function LoadAllSalesClasses() As Boolean

        Try

            cboCategories.Text = ""
            If ObjSettings.ObjClasses.LoadSalesClasses Then
                cboCategories.DataSource = ObjSettings.ObjClasses.DtSalesClasses
                cboCategories.DisplayMember = "Display"
                cboCategories.Enabled = True
            Else
                cboCategories.Text = ""
                cboCategories.DataSource = New DataTable
                cboCategories.Enabled = False
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub BtnShowAll_Click(sender As Object, e As System.EventArgs) Handles btnShowAll.Click

        Try

            ' Every mode except product heading hides the colour buttons first.
            EnablePHColors(False)
            lblHistoryFilter.Text = "No filter selected"
            ' Clearing DataSource leaves cboCategories empty, and btnProductSearch stays disabled
            ' until another filter mode is chosen.
            cboCategories.DataSource = Nothing
            cboCategories.Enabled = False
            btnProductSearch.Enabled = False
            mintFilterBy = ENUM_FILTER_BY.ALL_PRODUCTS

        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnShowCat_Click(sender As Object, e As System.EventArgs) Handles btnShowCat.Click

        Try

            EnablePHColors(False)
            ' With at least one category, category mode is the only mode that enables cboClass;
            ' with none, the form falls back to the all-products mode.
            If ObjSettings.ObjClasses.IntCategoryCount > 0 Then
                lblHistoryFilter.Text = "Filter by Selected Category"
                mintFilterBy = ENUM_FILTER_BY.CATEGORY
                cboCategories.DataSource = ObjSettings.ObjClasses.DtCategories
                cboCategories.DisplayMember = "Display"
                cboCategories.Enabled = True
                cboClass.Enabled = True
                ' Selecting index 0 raises SelectedIndexChanged, so mstrFilterBy is set to the
                ' first category without a click by the user.
                cboCategories.SelectedIndex = 0
                btnProductSearch.Enabled = True
            Else
                lblHistoryFilter.Text = "No filter selected"
                mintFilterBy = ENUM_FILTER_BY.ALL_PRODUCTS
                cboCategories.DataSource = Nothing
                cboCategories.Enabled = False
                cboClass.Enabled = False
                btnProductSearch.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnShowSC_Click(sender As Object, e As System.EventArgs) Handles btnShowSC.Click

        Try

            EnablePHColors(False)
            ' Sales classes are reloaded before IntSalesClassCount is read; the return value is
            ' ignored, and the count alone decides the mode.
            LoadAllSalesClasses()
            If ObjSettings.ObjClasses.IntSalesClassCount > 0 Then
                lblHistoryFilter.Text = "Filter by Selected Sales Class"
                mintFilterBy = ENUM_FILTER_BY.SALES_CLASS
                cboCategories.DataSource = ObjSettings.ObjClasses.DtSalesClasses
                cboCategories.DisplayMember = "Display"
                cboCategories.Enabled = True
                ' Binding an empty table clears any classes left in cboClass from category mode.
                cboClass.DataSource = New DataTable
                cboClass.Enabled = False
                btnProductSearch.Enabled = True
            Else
                lblHistoryFilter.Text = "No filter selected"
                mintFilterBy = ENUM_FILTER_BY.ALL_PRODUCTS
                cboCategories.DataSource = Nothing
                cboCategories.Enabled = False
                cboClass.DataSource = New DataTable
                cboClass.Enabled = False
                btnProductSearch.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnShowPC_Click(sender As Object, e As System.EventArgs) Handles btnShowPC.Click

        Try

            EnablePHColors(False)
            If ObjSettings.ObjClasses.IntProductClassCount > 0 Then
                lblHistoryFilter.Text = "Filter by Selected Product Class"
                mintFilterBy = ENUM_FILTER_BY.PRODUCT_CLASS
                cboCategories.DataSource = ObjSettings.ObjClasses.DtProductClasses
                cboCategories.DisplayMember = "Display"
                cboCategories.Enabled = True
                cboClass.DataSource = New DataTable
                cboClass.Enabled = False
                btnProductSearch.Enabled = True
            Else
                lblHistoryFilter.Text = "No filter selected"
                mintFilterBy = ENUM_FILTER_BY.ALL_PRODUCTS
                cboCategories.DataSource = Nothing
                cboCategories.Enabled = False
                cboClass.DataSource = New DataTable
                cboClass.Enabled = False
                btnProductSearch.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnShowPH_Click(sender As Object, e As System.EventArgs) Handles btnShowPH.Click

        Try

            ' Product heading mode shows the colour buttons only when headings exist; otherwise it
            ' resets to the all-products state like the other modes.
            If ObjSettings.ObjClasses.IntProductHeadingCount > 0 Then
                lblHistoryFilter.Text = "Filter by Selected Product Heading"
                mintFilterBy = ENUM_FILTER_BY.PRODUCT_HEADING
                cboCategories.DataSource = ObjSettings.ObjClasses.DtProductHeadings
                cboCategories.DisplayMember = "Display"
                cboCategories.Enabled = True
                cboClass.DataSource = New DataTable
                cboClass.Enabled = False
                btnProductSearch.Enabled = True
                EnablePHColors(True)
            Else
                lblHistoryFilter.Text = "No filter selected"
                mintFilterBy = ENUM_FILTER_BY.ALL_PRODUCTS
                cboCategories.DataSource = Nothing
                cboCategories.Enabled = False
                cboClass.DataSource = New DataTable
                cboClass.Enabled = False
                btnProductSearch.Enabled = False
                EnablePHColors(False)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides all nine product heading colour buttons together.
    ''' </summary>
    Private Sub EnablePHColors(pblnEnable As Boolean)

        Try

            btnPHWhite.Visible = pblnEnable
            btnPHPink.Visible = pblnEnable
            btnPHYellow.Visible = pblnEnable
            btnPHGreen.Visible = pblnEnable
            btnPHTan.Visible = pblnEnable
            btnPHBlue.Visible = pblnEnable
            btnPHGray.Visible = pblnEnable
            btnPHOrange.Visible = pblnEnable
            btnPHPurple.Visible = pblnEnable

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Device History Popup Menu"

    Private Sub CheckForDeviceHistory()
        Try

            ' With no selected customer the button's enabled state is left as it was, not
            ' disabled.
            If ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then
                Exit Sub
            End If

            ' The button is enabled only when the customer's device history loads.
            If ObjSettings.ObjCustomers.ObjSelCustomer.LoadDeviceHistory Then
                btnHistory.Enabled = True
            Else
                btnHistory.Enabled = False
            End If

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try
    End Sub

    Private Sub BtnHistory_Click(sender As System.Object, e As System.EventArgs) Handles btnHistory.Click

        Try

            LoadDeviceHistory()

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try

    End Sub

    Private Sub LoadDeviceHistory()

        Try

            ' The popup is created only when the field is empty; the parent is assigned only when
            ' unset, so the popup can reach this form.
            If frmDeviceHistory Is Nothing Then
                frmDeviceHistory = New FrmDEPDeviceHistory
            End If

            If frmDeviceHistory.frmParent Is Nothing Then
                frmDeviceHistory.frmParent = Me
            End If

            ' ShowDialog blocks until the popup closes; the form is then disposed and the field
            ' cleared, so the next click builds a new instance.
            frmDeviceHistory.ShowDialog()
            frmDeviceHistory.Close()
            frmDeviceHistory.Dispose()
            frmDeviceHistory = Nothing

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try

    End Sub

#End Region

#Region "Product Search Menu"
    Private Sub BtnProductSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnProductSearch.Click
        Try

            LoadProductSearch()

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try
    End Sub

    Private Sub LoadProductSearch()
        Try

            ' Same modal lifecycle as the device history popup: create if missing, set parent,
            ' show, dispose, clear.
            If frmProductSearch Is Nothing Then
                frmProductSearch = New FrmDEPProductSearch
            End If

            If frmProductSearch.frmParent Is Nothing Then
                frmProductSearch.frmParent = Me
            End If

            frmProductSearch.ShowDialog()
            frmProductSearch.Close()
            frmProductSearch.Dispose()
            frmProductSearch = Nothing

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try
    End Sub

#End Region

#Region "Customer History Popup Menu"

    Private Sub CheckForVoidsReport()
        Try

            If ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then
                Exit Sub
            End If

            ' Enables the voids button only when the selected customer's voids report loads;
            ' without a customer the state is unchanged.
            If ObjSettings.ObjCustomers.ObjSelCustomer.LoadVoidsReport Then
                btnVoids.Enabled = True
            Else
                btnVoids.Enabled = False
            End If

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try
    End Sub

    Private Sub CheckForCustomerHistory()
        Try

            If ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then
                Exit Sub
            End If

            ' Both branches set the same caption; only the enabled state depends on whether the
            ' customer history loaded.
            If ObjSettings.ObjCustomers.ObjSelCustomer.LoadCustomerHistory Then
                btnCustHistory.Enabled = True
                btnCustHistory.Text = "Customer History"
            Else
                btnCustHistory.Enabled = False
                btnCustHistory.Text = "Customer History"
            End If

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try
    End Sub

    Private Sub BtnCustHistory_Click(sender As System.Object, e As System.EventArgs) Handles btnCustHistory.Click

        Try

            ' The checkbox decides which of the two customer history forms is opened; both use the
            ' same modal lifecycle.
            If chkUseNewCustHist.Checked() Then
                LoadCustomerHistoryNew()
            Else
                LoadCustomerHistory()
            End If

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try

    End Sub

    Private Sub LoadCustomerHistory()

        Try

            If frmCustHistory Is Nothing Then
                frmCustHistory = New FrmDEPCustHistory
            End If

            If frmCustHistory.frmParent Is Nothing Then
                frmCustHistory.frmParent = Me
            End If

            frmCustHistory.ShowDialog()
            frmCustHistory.Close()
            frmCustHistory.Dispose()
            frmCustHistory = Nothing

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try

    End Sub

    Private Sub LoadCustomerHistoryNew()

        Try

            If frmCustHistory2 Is Nothing Then
                frmCustHistory2 = New FrmDEPCustHistory2
            End If

            If frmCustHistory2.frmParent Is Nothing Then
                frmCustHistory2.frmParent = Me
            End If

            frmCustHistory2.ShowDialog()
            frmCustHistory2.Close()
            frmCustHistory2.Dispose()
            frmCustHistory2 = Nothing

        Catch ex As Exception
            StrMessage(ex.Message, 0)
        End Try

    End Sub

#End Region

#Region "CALRODOR Office"

    Private Sub BtnDC_Click(sender As System.Object, e As System.EventArgs) Handles btnDC.Click
        Try
            Dim mySite As String

            ' Process.Start passes the configured string to the shell, which opens it with its
            ' associated handler.
            mySite = strDCSite
            Try
                ' A Win32Exception shows its message in both branches; any other exception is
                ' caught by the outer Try and discarded without a message.
                Process.Start(mySite)
            Catch exc As System.ComponentModel.Win32Exception
                If exc.ErrorCode = -2147467259 Then
                    MessageBox.Show(exc.Message)
                Else
                    MessageBox.Show(exc.Message)
                End If
            End Try
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnPortal_Click(sender As System.Object, e As System.EventArgs) Handles btnPortal.Click
        Try
            Dim mySite As String

            ' Same launch pattern as the DC button, using the company site string.
            mySite = strCompanySite
            Try
                Process.Start(mySite)
            Catch exc As System.ComponentModel.Win32Exception
                If exc.ErrorCode = -2147467259 Then
                    MessageBox.Show(exc.Message)
                Else
                    MessageBox.Show(exc.Message)
                End If
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnEmail.Click

        Try
            Dim mySite As String

            ' Same launch pattern, using the company email string.
            mySite = strCompanyEmail
            Try
                Process.Start(mySite)
            Catch exc As System.ComponentModel.Win32Exception
                If exc.ErrorCode = -2147467259 Then
                    MessageBox.Show(exc.Message)
                Else
                    MessageBox.Show(exc.Message)
                End If
            End Try
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnInfobate_Click(sender As System.Object, e As System.EventArgs) Handles btnInfobate.Click
        Try
            Dim mySite As String

            ' Same launch pattern, using the Infobate link string.
            mySite = strInfobateLink
            Try
                Process.Start(mySite)
            Catch exc As System.ComponentModel.Win32Exception
                If exc.ErrorCode = -2147467259 Then
                    MessageBox.Show(exc.Message)
                Else
                    MessageBox.Show(exc.Message)
                End If
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DgDO_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDO.CellClick
        Dim strFile As String

        Try

            ' Column 0 holds the file name set by InternalLoadDOGrid. A click on the header row
            ' gives a RowIndex of -1, which makes the row lookup throw and is reported by the
            ' outer Catch.
            strFile = dgDO.Rows(e.RowIndex).Cells(0).Value

            Try
                ' The file named by StrDOHotListFilename opens the hot list form instead of being
                ' launched; any other file opens through the shell from the office folder, joined
                ' with gstrPathSep.
                If strFile = ObjSettings.StrDOHotListFilename Then
                    If Not LoadHotListScreen() Then
                        Throw New Exception("Hot list could not be loaded")
                    End If
                Else
                    System.Diagnostics.Process.Start(ObjSettings.StrCALRODOROfficePath & gstrPathSep & strFile)
                End If
            Catch exc As System.ComponentModel.Win32Exception
                MessageBox.Show(exc.Message)
            End Try

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function LoadDOGrid() As Boolean

        Try

            ' Turns a False result into an exception so the failure is shown through StrMessage
            ' and the caller gets False.
            If InternalLoadDOGrid() = False Then
                Throw New Exception("Couldn't load the offline CALRODOR Office reports.")
            End If

            Return True

        Catch ex As Exception
            StrMessage(ex.Message, 0)
            Return False
        End Try

    End Function

    Private Function InternalLoadDOGrid() As Boolean

        Try

            ' With the office feature off, the grid is cleared and disabled and the method still
            ' returns True, so LoadDOGrid treats it as success.
            If ObjSettings.BlnCALRODOROffice = False Then
                btnHotList.Enabled = False
                dgDO.Enabled = False
                dgDO.DataSource = Nothing
                Return True
            End If

            If IO.Directory.Exists(ObjSettings.StrCALRODOROfficePath) = False Then
                ' A missing folder is created and noted in mstrMessage, so a new install shows an
                ' empty grid instead of failing.
                mstrMessage &= "Creating Directory: " & ObjSettings.StrCALRODOROfficePath
                IO.Directory.CreateDirectory(ObjSettings.StrCALRODOROfficePath)
            End If

            btnHotList.Enabled = True
            dgDO.Enabled = True

            Dim diFAX As New IO.DirectoryInfo(ObjSettings.StrCALRODOROfficePath)
            ' Listing runs only when the folder holds any file at all, but only files matching
            ' *.PDF are added to the table.
            Dim aryFI() As IO.FileInfo = diFAX.GetFiles("*.*")
            Dim intCount As Integer = 0

            Dim dtFiles As New DataTable
            If dtFiles.Columns.Count = 0 Then
                dtFiles.Columns.Add("Name")
                dtFiles.Columns.Add("Created")
            End If

            If aryFI.Length > 0 Then
                Try
                    Dim fi As IO.FileInfo
                    For Each fi In diFAX.GetFiles("*.PDF")
                        Dim objRow As DataRow = dtFiles.NewRow()
                        objRow.Item("Name") = fi.Name
                        ' The Created column is filled from the file's last write time.
                        objRow.Item("Created") = fi.LastWriteTime
                        dtFiles.Rows.Add(objRow)
                        intCount += 1
                    Next
                Catch ex As Exception
                    ' An error during listing is recorded in mstrError; rows added before it stay,
                    ' and the grid is still bound.
                    mstrError = ex.Message
                End Try

            End If

            dgDO.DataSource = dtFiles
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Sub BtnHotList_Click(sender As System.Object, e As System.EventArgs) Handles btnHotList.Click

        Try

            If Not LoadHotListScreen() Then
                Throw New Exception("Hot list could not be loaded")
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

    Private Function LoadHotListScreen() As Boolean
        Try

            ' Clears any earlier message and shows a wait cursor on the grid while the hot list
            ' form is prepared and shown.
            StrMessage("", 0)
            dgDO.Cursor = Cursors.WaitCursor

            Try

                If frmHotList Is Nothing Then
                    frmHotList = New FrmDEPHotList
                End If

                If frmHotList.frmParent Is Nothing Then
                    frmHotList.frmParent = Me
                End If

                frmHotList.ShowDialog()
                frmHotList.Close()
                frmHotList.Dispose()
                frmHotList = Nothing

            Catch ex As Exception
                ' Errors from the hot list form are shown here and the method still returns True,
                ' so callers raise "could not be loaded" only when the outer block fails.
                StrMessage(ex.Message, 0)
            End Try

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        Finally
            ' The Finally block restores the arrow cursor on every path, including a failure.
            dgDO.Cursor = Cursors.Arrow
        End Try
    End Function

#End Region

#Region "Voids Report"

    Private Sub BtnVoids_Click(sender As System.Object, e As System.EventArgs) Handles btnVoids.Click

        Try

            ' A False result is turned into an exception so the failure reaches the user through
            ' the same mstrError and StrMessage path as other errors.
            If Not LoadVoidsReport() Then
                Throw New Exception("Voids Report could not be loaded")
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try

    End Sub

#End Region

End Class
