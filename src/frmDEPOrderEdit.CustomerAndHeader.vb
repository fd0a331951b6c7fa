' Drives the customer and order-header part of the order edit form: it resolves a typed or picked
' customer number, loads that customer into the shared ObjSettings.ObjCustomers.ObjSelCustomer,
' and saves it onto ObjSettings.ObjSelOrder, which creates the order and yields its ID. Customer
' entry flows from the txtCustNo key handlers through TxtCustNo_Validated, ValidateCustomer and
' LoadCustomerDetails, and then into EnableOrder, which opens or closes the rest of the form. The
' order type handler sets mstrRouteHeader, mintRouteLength and mintMsgLength, and the route and
' message KeyPress handlers read them to cap their input. Header edits to type, route and PO go to
' the order object and, on success, replace ObjSelOrder with a fresh copy reloaded by order ID.
Partial Public Class frmDEPOrderEdit
    Inherits Form


    ''' <summary>
    ''' Accepts either a combo entry of the form "name:number" or a bare number. Example:
    ''' "ACME:001234($)" splits to "001234($)", and the "($)" override marker is then cut off to
    ''' leave "001234". On any failure it stores the message in mstrError, shows it, and returns
    ''' False, which ValidateCustomer turns into its own failure.
    ''' </summary>
    Public Function LoadCustomerDetails(ByVal pstrNameNum As String) As Boolean
        Try
            Dim strCustNum As String = ""
            Dim intSearchCharPos As Integer = 0
            Dim intSearchCharPos2 As Integer

            'See if we need to break it up
            intSearchCharPos = pstrNameNum.IndexOf(":")

            ' A colon at index 0 is not treated as a separator, so the whole text is kept as the
            ' number. If the split throws, the number falls back to mstrPrevCustNum.
            Try
                If intSearchCharPos > 0 Then
                    strCustNum = pstrNameNum.Split(":"c)(1)
                Else
                    strCustNum = pstrNameNum
                End If
            Catch ex As Exception

                strCustNum = mstrPrevCustNum
            End Try

            'customer override is added on
            intSearchCharPos2 = strCustNum.IndexOf("($)")
            ' The marker must sit after at least one character, so "($)" at position 0 is left in
            ' place.
            If intSearchCharPos2 > 0 Then
                strCustNum = strCustNum.Substring(0, intSearchCharPos2)
            End If

            ' An empty customer object is created first so that the StrNum comparison below never
            ' runs against Nothing.
            If ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then ObjSettings.ObjCustomers.ObjSelCustomer = New ClsSQLCustomer

            'If a new customer load it
            If ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> strCustNum Then
                ' The customer is loaded from storage only when its number differs from the one
                ' already selected, so validating the same customer again does not reload it.
                If Not ObjSettings.ObjCustomers.ObjSelCustomer.LoadCustomer(strCustNum) Then
                    Throw (New Exception("couldn't load customer"))
                End If
            End If

            txtCustNo.Text = strCustNum
            lblAddr1.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrAddress
            lblCitySt.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrCity & ", " & ObjSettings.ObjCustomers.ObjSelCustomer.StrState
            lblCustomer.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer
            ' If reading or trimming the branch throws, the default warehouse is selected instead.
            Try
                'Load the warehouses by customer branch
                If ObjSettings.ObjCustomers.ObjSelCustomer.StrBranch.Trim.Length = 0 Then
                    cboWarehouse.SelectedItem = ObjSettings.StrDefaultWarehouse
                Else
                    cboWarehouse.SelectedItem = ObjSettings.ObjCustomers.ObjSelCustomer.StrBranch
                End If
            Catch ex As Exception
                cboWarehouse.SelectedItem = ObjSettings.StrDefaultWarehouse
            End Try
            'Save the customer to the order. This should create the order
            ObjSettings.ObjSelOrder.StrCustNum = strCustNum
            ' Setting the customer number and saving is the step that creates the order, and it is
            ' the order ID returned here that later header changes use to reload the order.
            If ObjSettings.ObjSelOrder.SaveOrder Then
                txtRemoteOrderNo.Text = ObjSettings.ObjSelOrder.IntOrderID
            Else
                Throw (New Exception(ObjSettings.ObjSelOrder.StrError))
            End If

            ' Runs before the history checks and grid refreshes below, because EnableOrder(True)
            ' also loads the DO grid.
            EnableOrder(True)

            ' When ValidateCustomer calls this method, it runs before that function picks or adds
            ' the combo entry, so this test sees the combo selection from before the call.
            If cboCustomer.SelectedItem Is Nothing Then
                lblCustomer.Text = "Customer is not in File (" & txtCustNo.Text & ")"
            End If

            ' These refreshes run only after the order has been saved, so each of them sees the
            ' new customer and order ID.
            CheckForCustomerHistory()
            CheckForDeviceHistory()
            CheckForVoidsReport()
            RefreshGridNew()
            UpdatePrices()
            LoadCustomerAR()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the accounting fields first, so a customer whose BlnShowARData is False shows blanks
    ''' rather than the previous customer's balance. Returns False and shows the message if any step
    ''' throws.
    ''' </summary>
    Private Function LoadCustomerAR() As Boolean
        Try
            grpAccounting.Enabled = False
            txtARBalance.Text = ""
            txtLastPayAmt.Text = ""
            lblLastPayment.Text = "Last Payment:"
            If ObjSettings.ObjCustomers.ObjSelCustomer.BlnShowARData Then
                ' Both amounts are shown as currency with two decimals.
                txtARBalance.Text = FormatCurrency(ObjSettings.ObjCustomers.ObjSelCustomer.SngARBalance, 2)
                txtLastPayAmt.Text = FormatCurrency(ObjSettings.ObjCustomers.ObjSelCustomer.SngLastPayAmt, 2)
                ' The last-payment label keeps its plain "Last Payment:" text when no date is
                ' stored, so an empty date is never passed to the converter.
                If ObjSettings.ObjCustomers.ObjSelCustomer.StrLastPayDate <> "" Then
                    lblLastPayment.Text = "Last Payment on " & FormatCALRODORDateToDate(ObjSettings.ObjCustomers.ObjSelCustomer.StrLastPayDate)
                End If
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the customer search form modally, passing the Show All checkbox. The form is closed
    ''' and released on every call, so each search starts fresh.
    ''' </summary>
    Private Sub BtnCustSearch_Click(sender As Object, e As EventArgs) Handles btnCustSearch.Click
        Try
            StrMessage("", 0)
            btnCustSearch.Cursor = Cursors.WaitCursor
            If frmCustSearch Is Nothing Then
                frmCustSearch = New FrmDEPCustSearch
            End If

            ' The search form receives this form as its parent, which it can use to reach this
            ' order form.
            If frmCustSearch.frmParent Is Nothing Then
                frmCustSearch.frmParent = Me
            End If
            frmCustSearch.Dialog_Load(chkShowAll.Checked)
            frmCustSearch.Close()
            frmCustSearch = Nothing
            ' Only a selected customer with a non-empty name is copied onto the order and followed
            ' by a customer list reload. Otherwise the order is left unchanged.
            If ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer <> StrNull Then
                StrMessage("Customer selected " & ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer, 0)
                ObjSettings.ObjSelOrder.StrCustNum = ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                LoadCustomers()
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
        ' This sits outside the Try block, so the cursor returns to the arrow even when the search
        ' throws.
        btnCustSearch.Cursor = Cursors.Arrow
    End Sub

    'select all in textbox on focus
    Private Sub TxtCustNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustNo.GotFocus
        txtCustNo.SelectAll()
    End Sub

    Private Sub TxtCustNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustNo.DoubleClick
        Load10Key("Cust")
    End Sub

    ''' <summary>
    ''' Enter on an empty box only beeps and prompts. A non-empty number is acted on when txtCustNo
    ''' is validated, not here.
    ''' </summary>
    Private Sub TxtCustNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustNo.KeyDown
        Try
            Dim strCustNum As String = txtCustNo.Text.Trim
            Select Case e.KeyCode
                Case Keys.Enter
                    'this needs to initiate the order once a customer has been validated.
                    If strCustNum.Length = 0 Then
                        'give the user feedback on what to do.
                        PlayBeep()
                        StrMessage("Enter a customer to initiate the order.", 0)
                    End If
                Case Else
                    mstrError = e.KeyCode
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Filters typed characters: Enter is swallowed, digits are allowed up to six, Backspace
    ''' passes, and every other character is refused with a beep and a message.
    ''' </summary>
    Private Sub TxtCustNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCustNo.KeyPress
        Try
            Dim strCustNum As String = txtCustNo.Text.Trim
            Dim strHdr As String = "Customer Number"
            'Check the data entry on the customer number
            'this assumes a 6 digit max customer number
            Dim intMaxLength As Integer = 6

            Select Case e.KeyChar
                Case ChrW(Keys.Enter)
                    e.Handled = True
                ' Digits are refused once the trimmed text, less any selected text, holds six
                ' characters.
                Case "0"c To "9"c
                    ' Example: "123456" with two characters selected gives 6 - 2 = 4, which is
                    ' less than 6, so the typed digit replaces the selection. With nothing
                    ' selected the same text gives 6, and the digit is refused.
                    If strCustNum.Length - txtCustNo.SelectionLength >= intMaxLength Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage(strHdr & " cannot be greater than " & intMaxLength.ToString & " numbers.", 0)
                    End If
                Case ChrW(Keys.Back)
                Case Else
                    PlayBeep()
                    e.Handled = True
                    StrMessage("Not a valid number (" & e.KeyChar & ")", 0)
            End Select
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    'Customer Number Validation.
    Private Sub TxtCustNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustNo.Validated
        ' Runs after focus leaves the box and validation has passed. The order areas are opened
        ' only for a customer that loaded successfully. Errors are stored in mstrError without
        ' being shown.
        Try
            If Not ValidateCustomer() Then
                EnableOrder(False)
            Else
                EnableOrder(True)
            End If
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub
    'Check the customer number against the list of current customers
    Private Function ValidateCustomer() As Boolean

        ' Returns False with the reason in mstrError. The caller disables the order areas in that
        ' case.
        Try
            Dim strCustNo As String = txtCustNo.Text

            ' Val returns 0 for blank text, for text with no leading digits, and for an all-zero
            ' number, so each of these is rejected.
            If Val(strCustNo) = 0 Then
                Throw New Exception("Customer number can't be blank.")
            End If

            If strCustNo.Trim.Length < 6 Then
                ' Short numbers are zero-filled to the six-digit form, for example "1234" becomes
                ' "001234".
                strCustNo = strCustNo.PadLeft(6, "0"c)
            End If

            If Not LoadCustomerDetails(strCustNo) Then
                Throw New Exception(mstrError)
            End If

            Dim intLoc As Integer = -1

            If ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> StrNull Then
                ' FindString matches the first item that starts with the given text, and returns
                ' -1 when no item does.
                intLoc = cboCustomer.FindString(ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer & ":" & ObjSettings.ObjCustomers.ObjSelCustomer.StrNum)
                If intLoc >= 0 Then
                    ' set the customer - used in a few subs
                    cboCustomer.SelectedIndex = intLoc
                    ' setting the combobox also will call the change function
                Else
                    'we need to clear out the combo box
                    cboCustomer.DataSource = Nothing
                    'add the customer to the combo box
                    Dim strCustomer As String = ""
                    strCustomer = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer
                    If strCustomer <> StrNull Then
                        ' Entries use the same "name:number" shape that LoadCustomerDetails
                        ' splits. The name is padded to 35 characters so the numbers line up.
                        cboCustomer.Items.Add(strCustomer.PadRight(35, " "c) & ":" & strCustNo)
                    End If
                    cboCustomer.SelectedIndex = 0
                End If
            Else
                ' A number that produced no stored customer still gets a single "Not In File"
                ' entry, so the order can go ahead for it.
                cboCustomer.DataSource = Nothing
                'add the added customer
                Dim strCustomer As String = "Not In File"
                cboCustomer.Items.Add(strCustomer.PadRight(35, " "c) & ":" & strCustNo)
                cboCustomer.SelectedIndex = 0
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Works like ValidateCustomer, with two differences. It looks for a combo item by the customer
    ''' number alone, and it asks the user before adding a "Not In File" entry.
    ''' </summary>
    Private Function ValidateCustomer2() As Boolean

        Try
            Dim strCustNo As String = txtCustNo.Text

            If Val(strCustNo) = 0 Then
                Throw New Exception("Customer number can't be blank.")
            End If

            If strCustNo.Trim.Length < 6 Then
                strCustNo = strCustNo.PadLeft(6, "0"c)
            End If

            If Not LoadCustomerDetails(strCustNo) Then
                Throw New Exception(mstrError)
            End If

            Dim intLoc As Integer = -1

            If ObjSettings.ObjCustomers.ObjSelCustomer.StrNum <> StrNull Then
                intLoc = cboCustomer.FindString(ObjSettings.ObjCustomers.ObjSelCustomer.StrNum)
                If intLoc >= 0 Then
                    ' set the customer - used in a few subs
                    cboCustomer.SelectedIndex = intLoc

                Else
                    'we need to clear out the combo box
                    cboCustomer.DataSource = Nothing
                    'add the customer to the combo box
                    Dim strCustomer As String = ""
                    strCustomer = ObjSettings.ObjCustomers.ObjSelCustomer.StrCustomer
                    If strCustomer <> StrNull Then
                        cboCustomer.Items.Add(strCustomer.PadRight(35, " "c) & ":" & strCustNo)
                    End If
                    cboCustomer.SelectedIndex = 0
                End If
            Else
                PlayBeep()
                ' Answering No raises an exception, so the function returns False with that
                ' message.
                If MsgBox("Customer not on file, Create anyway?", MsgBoxStyle.YesNo, "CALRODOR Express- Create Anyway?") = MsgBoxResult.Yes Then
                    'we need to clear out the combo box

                    cboCustomer.DataSource = Nothing
                    'add the added customer
                    Dim strCustomer As String = "Not In File"
                    cboCustomer.Items.Add(strCustomer.PadRight(35, " "c) & ":" & strCustNo)
                    cboCustomer.SelectedIndex = 0
                Else
                    Throw (New Exception("Customer number on file."))
                End If
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The header, item entry, history and hot list controls follow pbln. DC, portal, email and
    ''' Infobate are enabled in every case. Errors are only stored in mstrError.
    ''' </summary>
    Private Sub EnableOrder(ByVal pbln As Boolean)
        Try
            grpOrdHdr.Enabled = pbln
            grpItemEntry.Enabled = pbln
            btnHistory.Enabled = pbln
            btnDC.Enabled = True
            btnPortal.Enabled = True
            btnHotList.Enabled = pbln
            btnEmail.Enabled = True
            btnInfobate.Enabled = True

            ' The scanner buttons are shown only when ValidScannerForLoad passes. When shown,
            ' their enabled state follows pbln like the other order controls.
            If ValidScannerForLoad() Then
                btnScannerDump.Enabled = pbln
                btnScannerClear.Enabled = pbln

                btnScannerDump.Visible = True
                btnScannerClear.Visible = True
            Else
                btnScannerDump.Visible = False
                btnScannerClear.Visible = False
            End If

            ' The grid is loaded only when enabling, so disabling the order leaves the grid
            ' contents as they are.
            If pbln Then
                'get the grid data.
                LoadDOGrid()
            End If
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Fills the header controls from ObjSelOrder. A failure to load the order types is recorded in
    ''' mstrError, but the rest of the header is still filled.
    ''' </summary>
    Private Function LoadHeaderTab() As Boolean
        Try
            StrMessage("", 0)
            If Not ObjSettings.LoadOrderTypesCBO(cboOrderType, ObjSettings.ObjSelOrder.IntType) Then
                mstrError = "Could not load order types."
            End If
            ' The route and PO boxes are enabled according to the settings, and a credit order
            ' then disables the route box below.
            txtRoute.Enabled = ObjSettings.BlnAllowRoutes
            txtPO.Enabled = ObjSettings.BlnAllowPOs
            txtRoute.Text = ObjSettings.ObjSelOrder.StrRoute.Trim
            txtMessage.Text = ObjSettings.ObjSelOrder.StrMessage.Trim
            Select Case ObjSettings.ObjSelOrder.IntType
                ' The combo item strings must match the list entries exactly, and
                ' CboOrderType_SelectedIndexChanged reads the leading digit back from this text.
                Case 0 'order
                    cboOrderType.SelectedItem = "0-Order"
                    lblRouteHeader.Text = "Route"
                Case 1  'credit
                    cboOrderType.SelectedItem = "1-Credit"
                    txtRoute.Enabled = False
                Case 2 'labels
                    lblRouteHeader.Text = "Route"
                    cboOrderType.SelectedItem = "2-Labels"
                Case 3  'pre-book
                    cboOrderType.SelectedItem = "3-Pre-book"
                    lblRouteHeader.Text = "Ship Date"
                    ' The ship date is stored as six characters, MMddyy as the save writes it: month,
                    ' day, then a two-digit year that is prefixed with "20". Fewer than six
                    ' characters makes Substring throw, and LoadHeaderTab returns False.
                    Dim strShipDate As String = ObjSettings.ObjSelOrder.StrShipDate
                    Dim strShipMonth As String = strShipDate.Substring(0, 2)
                    Dim strShipDay As String = strShipDate.Substring(2, 2)
                    Dim strShipYear As String = "20" & strShipDate.Substring(4, 2)
                    dtpShipDate.Value = DateSerial(CInt(strShipYear), CInt(strShipMonth), CInt(strShipDay))
                Case 4
                    lblRouteHeader.Text = "Route"
                    cboOrderType.SelectedItem = "4-Retail Inventory"
                Case 5
                    lblRouteHeader.Text = "Route"
                    cboOrderType.SelectedItem = "5-Auto Labels"
                Case Else
                    lblRouteHeader.Text = "Route"
                    cboOrderType.SelectedItem = "0-Order"
            End Select
            ' The order ID is written again here so the box matches the order being loaded.
            txtRemoteOrderNo.Text = ObjSettings.ObjSelOrder.IntOrderID.ToString
            txtPO.Text = ObjSettings.ObjSelOrder.StrPONum.Trim
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Val reads the leading digits of the item text, so "3-Pre-book" gives 3. The order's stored
    ''' type is changed only when that number differs from the current one.
    ''' </summary>
    Private Sub CboOrderType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOrderType.SelectedIndexChanged
        Try
            If ObjSettings.ObjSelOrder.IntType <> Val(cboOrderType.Text) Then
                ' On success the order object is discarded and rebuilt from its ID, so the form
                ' works with the stored state. On failure the only signal is a beep.
                If Not ObjSettings.ObjSelOrder.ChangeOrderType(Val(cboOrderType.Text)) Then
                    PlayBeep()
                Else
                    Dim intOrderID As Integer = ObjSettings.ObjSelOrder.IntOrderID
                    ObjSettings.ObjSelOrder.Cleanup()
                    ObjSettings.ObjSelOrder = Nothing
                    ObjSettings.ObjSelOrder = New ClsSQLOrder
                    ObjSettings.ObjSelOrder.LoadOrder(intOrderID)
                End If
            End If
            ' Every type change clears the quantity and enables the quantity box (as Qty Entry
            ' says) and the unit box. The label types then set the quantity back to "1" and
            ' disable its box again.
            txtQty.Text = ""
            txtQty.Enabled = chkQtyEntry.Checked
            cboUnit.Enabled = True

            ' Sets the in-memory type to the chosen number whether or not ChangeOrderType
            ' succeeded above.
            If ObjSettings.ObjSelOrder.IntType <> Val(cboOrderType.Text) Then
                ObjSettings.ObjSelOrder.IntType = Val(cboOrderType.Text)
            End If

            ' The date picker is hidden here, and only the pre-book case shows it again.
            dtpShipDate.Visible = False

            Select Case cboOrderType.Text
                Case "0-Order"
                    ' The values set in each case limit typing in the route box (mstrRouteHeader,
                    ' mintRouteLength) and in the message box (mintMsgLength).
                    mstrRouteHeader = "Route"
                    mintRouteLength = 6
                    mintMsgLength = 22

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = True
                    txtRoute.Visible = True

                    lblUnit.Visible = True
                    cboUnit.Visible = True
                    cboUnit.SelectedIndex = 0

                    lblDefReasonHdr.Visible = False
                    cboDefReason.Visible = False
                    cboDefReason.SelectedIndex = 0

                Case "1-Credit"
                    ' For credits the route box is used for a four-character reason code.
                    mstrRouteHeader = "Reason"
                    mintRouteLength = 4
                    mintMsgLength = 22

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = True
                    txtRoute.Visible = True

                    lblDefReasonHdr.Visible = True
                    cboDefReason.Visible = True
                    cboDefReason.SelectedIndex = 0

                    lblUnit.Visible = True
                    cboUnit.Visible = True
                    cboUnit.Enabled = True

                    ' BlnDefaultCreditsToUM1 picks the second unit entry as the default for
                    ' credits.
                    If ObjSettings.BlnDefaultCreditsToUM1 = True Then
                        cboUnit.SelectedIndex = 1
                    Else
                        cboUnit.SelectedIndex = 0
                    End If


                Case "2-Labels"

                    ' A route length of 0 makes TxtRoute_KeyPress refuse every character except
                    ' Enter and Backspace.
                    mintRouteLength = 0
                    mstrRouteHeader = "Route"
                    mintMsgLength = 22

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = False
                    txtRoute.Visible = False

                    cboUnit.Visible = False
                    cboUnit.SelectedIndex = 0

                    lblDefReasonHdr.Visible = False

                    cboDefReason.Visible = False
                    cboDefReason.SelectedIndex = 0

                    ' The unit combo is hidden above and then shown again here, locked to the
                    ' second entry. The quantity is fixed at 1.
                    lblUnit.Visible = True
                    cboUnit.Visible = True

                    'set the quanitity to 1 and make it disabled
                    cboUnit.Enabled = False
                    cboUnit.SelectedIndex = 1
                    txtQty.Text = "1"
                    txtQty.Enabled = False

                Case "5-Auto Labels"

                    mintRouteLength = 0
                    mstrRouteHeader = "Route"
                    mintMsgLength = 22

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = False
                    txtRoute.Visible = False

                    cboUnit.Visible = False
                    cboUnit.SelectedIndex = 0

                    lblDefReasonHdr.Visible = False

                    cboDefReason.Visible = False
                    cboDefReason.SelectedIndex = 0

                    ' Auto labels hide the unit combo and its label, and they fix the quantity at
                    ' 1, as labels do.
                    lblUnit.Visible = False


                    'set the quanitity to 1 and make it disabled
                    txtQty.Text = "1"
                    txtQty.Enabled = False

                Case "3-Pre-book"
                    mstrRouteHeader = "Ship Date"
                    mintRouteLength = 6
                    ' Pre-book allows only 12 message characters, and the date picker takes the
                    ' place of the route box.
                    mintMsgLength = 12

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = True
                    txtRoute.Visible = False
                    dtpShipDate.Visible = True

                    cboUnit.Visible = False
                    cboUnit.SelectedIndex = 0

                    lblDefReasonHdr.Visible = False

                    cboDefReason.Visible = False
                    cboDefReason.SelectedIndex = 0

                    lblUnit.Visible = False

                Case "4-Retail Inventory"
                    ' Retail inventory hides the route box and defaults the unit to the second
                    ' entry.
                    mstrRouteHeader = "Reason"
                    mintRouteLength = 0
                    mintMsgLength = 22

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = False
                    txtRoute.Visible = False

                    cboUnit.Visible = True
                    cboUnit.SelectedIndex = 1

                    lblDefReasonHdr.Visible = False

                    cboDefReason.Visible = False
                    cboDefReason.SelectedIndex = 0

                    lblUnit.Visible = True

                Case Else
                    mstrRouteHeader = "Route"
                    mintRouteLength = 6
                    mintMsgLength = 22

                    lblRouteHeader.Text = mstrRouteHeader
                    lblRouteHeader.Visible = True
                    txtRoute.Visible = True

                    cboUnit.Visible = False
                    cboUnit.SelectedIndex = 0

                    lblDefReasonHdr.Visible = False

                    cboDefReason.Visible = False
                    cboDefReason.SelectedIndex = 0

                    lblUnit.Visible = False
            End Select

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub TxtRoute_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoute.Enter
        StrMessage("", 0)
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab so focus moves on. Other characters are refused once the trimmed
    ''' text reaches mintRouteLength. Unlike the customer-number box, selected text is not
    ''' subtracted, so typing over a selection at the limit is refused.
    ''' </summary>
    Private Sub TxtRoute_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRoute.KeyPress
        Try
            Dim strRoute As String = txtRoute.Text.Trim
            If Asc(e.KeyChar) <> Keys.Back Then
                If Asc(e.KeyChar) = Keys.Enter Then
                    e.Handled = True
                    SendKeys.Send(ChrW(Keys.Tab))
                ElseIf strRoute.Length >= mintRouteLength Then
                    PlayBeep()
                    e.Handled = True
                    StrMessage(mstrRouteHeader & " cannot be greater than " & mintRouteLength.ToString & " characters.", 0)
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtRoute_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRoute.Validating
        'Save the order header.
        Try
            ' Only a changed route is sent to the order. A successful change reloads the order by
            ' ID. A failure beeps, but e.Cancel is not set, so focus still leaves the box.
            If ObjSettings.ObjSelOrder.StrRoute.Trim <> txtRoute.Text.Trim Then
                If Not ObjSettings.ObjSelOrder.ChangeRoute(txtRoute.Text.Trim) Then
                    PlayBeep()
                Else
                    Dim intOrderID As Integer = ObjSettings.ObjSelOrder.IntOrderID
                    ObjSettings.ObjSelOrder.Cleanup()
                    ObjSettings.ObjSelOrder = Nothing
                    ObjSettings.ObjSelOrder = New ClsSQLOrder
                    ObjSettings.ObjSelOrder.LoadOrder(intOrderID)
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtPO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPO.Enter
        StrMessage("", 0)
    End Sub

    ''' <summary>
    ''' Follows the same rules as TxtRoute_KeyPress, with the limit taken from mintPOLength and the
    ''' message label from mstrPOHeader.
    ''' </summary>
    Private Sub TxtPO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPO.KeyPress
        Try
            Dim strPONum As String = txtPO.Text.Trim
            If Asc(e.KeyChar) <> Keys.Back Then
                If Asc(e.KeyChar) = Keys.Enter Then
                    e.Handled = True
                    SendKeys.Send(ChrW(Keys.Tab))
                ElseIf strPONum.Length >= mintPOLength Then
                    PlayBeep()
                    e.Handled = True
                    StrMessage(mstrPOHeader & " cannot be greater than " & mintPOLength.ToString & " characters.", 0)
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtPO_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPO.Validated
        'Save the order header.
        Try
            ' Runs after validation, and saves and reloads the order the same way
            ' TxtRoute_Validating does. An unchanged PO number causes no save.
            If ObjSettings.ObjSelOrder.StrPONum.Trim <> txtPO.Text.Trim Then
                If Not ObjSettings.ObjSelOrder.ChangePONum(txtPO.Text.Trim) Then
                    PlayBeep()
                Else
                    Dim intOrderID As Integer = ObjSettings.ObjSelOrder.IntOrderID
                    ObjSettings.ObjSelOrder.Cleanup()
                    ObjSettings.ObjSelOrder = Nothing
                    ObjSettings.ObjSelOrder = New ClsSQLOrder
                    ObjSettings.ObjSelOrder.LoadOrder(intOrderID)
                End If

            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtMessage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessage.Enter
        StrMessage("", 0)
    End Sub

    ''' <summary>
    ''' The length cap comes from mintMsgLength, which the order type handler sets to 22, or to 12
    ''' for pre-book. Enter moves focus on by sending a Tab.
    ''' </summary>
    Private Sub TxtMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMessage.KeyPress
        Try
            Dim strMsg As String = txtMessage.Text.Trim
            If Asc(e.KeyChar) <> Keys.Back Then
                If Asc(e.KeyChar) = Keys.Enter Then
                    e.Handled = True
                    SendKeys.Send(ChrW(Keys.Tab))
                ElseIf strMsg.Length >= mintMsgLength Then
                    PlayBeep()
                    e.Handled = True
                    StrMessage(mstrMsgHeader & " cannot be greater than " & mintMsgLength.ToString & " characters.", 0)
                End If
            End If
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
End Class
