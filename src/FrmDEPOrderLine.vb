''' <summary>
''' Modal dialog that edits one order line held in mobjItem. Values read at load are kept in the Cur
''' fields as the baseline for change detection and for PerformCancel. The Chg fields are recomputed
''' from the controls each time DisplayUIButtons or a Validate function runs.
''' </summary>
Public Class FrmDEPOrderLine
    Private mstrError As String = ""
    Private mstrMessage As String = ""
    ''' <summary>
    ''' Shared, so every instance of this form reads and writes the same item. Each Dialog_Load
    ''' replaces it with the line passed in.
    ''' </summary>
    Public Shared mobjItem As ClsDEPSelItem
    Private mintCurQty As Integer = 0
    Private mintChgQty As Integer = 0
    Private mintCurUnit As Integer = 0
    Private mintChgUnit As Integer = 0
    Private msngRegPrice As Single = 0
    ''' <summary>
    ''' Zero means the line has no price override, and LoadUI shows it as "None".
    ''' </summary>
    Private msngCurPrice As Single = 0
    Private msngChgPrice As Single = 0
    Private mstrDefReason As String = ""
    Private mstrCurReason As String = ""
    Private mstrChgReason As String = ""
    Private mstrOrderType As String = ""
    ''' <summary>
    ''' Tells Dialog_Load whether to hand mobjItem back through the ByRef parameter once the dialog
    ''' closes.
    ''' </summary>
    Private mblnSAved As Boolean = False
    Public frmParent2 As FrmZALVERIAOrderEdit

    ''' <summary>
    ''' Loads one order line, shows the dialog modally and returns only after it closes. Order type
    ''' "C" shows the credit reason group. Types "C" and "R" both offer unit 1 regardless of its
    ''' sale flag.
    ''' </summary>
    Public Sub Dialog_Load(ByVal pstrOrderType As String, ByRef pobjItem As ClsDEPSelItem, Optional pstrDefReason As String = "")
        '=====================================================================
        ' PROCEDURE :   Dialog_Load()
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   Draw and load the UI
        ' INPUT     :
        '   pstrOrderType  :   String - order type
        '   pobjItem       :   ClsDEPSelItem - orderline being edited
        '   pstrDefReason  :   String - default credit reason
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to load Dialog edit UI
        '=====================================================================

        Dim objSELTAVOControls As ClsSELTAVOControls
        Dim blnLoad As Boolean

        ' Failures in this first block are only reported, and loading the values below still runs.
        Try
            'Progammatically change width to go from full screen to dialog screen
            If pstrOrderType <> "C" Then
                ' Only credit orders show grpCR, which starts at x=434. Narrowing the form to 460
                ' leaves that area off screen and keeps the quantity, unit and price groups (x=18,
                ' width 396) in view.
                Size = New Size(460, Size.Height)
            End If

            'Set controls with event handlers
            objSELTAVOControls = New ClsSELTAVOControls(Me)

            'Initialize events
            InitTabletEvents()

        Catch exException As Exception
            mstrError = exException.Message()
            StrMessage(mstrError, 1)
        End Try

        Try
            'Initialize Dialog
            lblMessage.Text = ""
            lblPriceFormat.Text = ""
            lblItem.Text = pobjItem.StrItemNum & " : " & pobjItem.StrItemDesc.Trim

            'Initialize objects
            mobjItem = pobjItem

            'Initialize Values
            mstrOrderType = pstrOrderType

            ' Val reads the leading number and gives 0 for blank or non-numeric text. The implicit
            ' conversion to Integer rounds half to even, so "2.5" gives 2 and "3.5" gives 4.
            mintCurQty = Val(pobjItem.StrQty)
            mintChgQty = 0

            mintCurUnit = Val(pobjItem.StrUnit)
            mintChgUnit = 0

            msngRegPrice = Val(pobjItem.StrUP)
            msngCurPrice = CSng(Val(pobjItem.StrPrice))
            msngChgPrice = 0

            'Load CALRODOR and CR reasons for picking
            blnLoad = ObjSettings.LoadReasonsCBO(cboReason)
            ' A failed reason load only records the error, and the dialog still opens with
            ' whatever the combo holds.
            If blnLoad = False Then
                If ObjSettings.BlnWriteToLog Then StrMessage("*** Error Loading- reasons", 1)
                mstrError = "Could not reasons."
            End If

            'populate reasons
            If pstrDefReason = StrNull Then
                mstrDefReason = ""
            Else
                mstrDefReason = pstrDefReason
            End If
            mstrCurReason = pobjItem.StrCR
            mstrChgReason = ""

            'Load and load the UI
            If Not LoadUI() Then
                ' When LoadUI fails, this exception skips ShowDialog, so the dialog never opens
                ' and the error goes to lblMessage.
                Throw New Exception(mstrError)
            End If

            'Set focus on 1st field
            If Val(txtQty.Text) = 0 Then
                txtQty.Select()
            End If

            'show the dialog
            ShowDialog()

            'Assign menu info back to calling program if save() was called
            If mblnSAved Then
                ' ShowDialog above blocks until Save, Cancel or the window's close button closes
                ' the form. After a cancel mblnSAved is False, and PerformCancel has already
                ' restored the item's fields.
                pobjItem = mobjItem
            Else
                ' Closing without a save by any route puts back the values captured at load.
                mobjItem.StrQty = mintCurQty.ToString
                mobjItem.StrUnit = mintCurUnit.ToString
                mobjItem.StrPrice = msngCurPrice.ToString
                mobjItem.StrCR = mstrCurReason
            End If

        Catch exException As Exception
            mstrError = exException.Message()
            lblMessage.Text = mstrError
        Finally
            RemoveHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
        End Try

    End Sub
    ''' <summary>
    ''' Fills the labels and combos from mobjItem and the Cur fields. Returns False with mstrError
    ''' set when anything throws, which stops Dialog_Load from showing the dialog.
    ''' </summary>
    Private Function LoadUI() As Boolean
        '=====================================================================
        ' PROCEDURE :   LoadUI()
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   Draw and load record
        ' INPUT     :   Procedure has no inputs
        ' RETURNS   :   Boolean: True - successful, False - not successful
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to load record for edit
        '=====================================================================

        Try

            '1- load the quantity
            lblCurQty.Text = mintCurQty


            '2- load unit CBO
            If mstrOrderType = "C" Then
                PopulateUnitCBO(mobjItem, True)
            ElseIf mstrOrderType = "R" Then
                PopulateUnitCBO(mobjItem, True)
            Else
                PopulateUnitCBO(mobjItem)
            End If


            'Test to see if there are units to select from
            If cboUnit.Items.Count < 2 Then
                cboUnit.Visible = False
                lblUnit.Visible = False
            Else
                cboUnit.Visible = True
                lblUnit.Visible = True
            End If

            ' The selected text must match an item exactly as PopulateUnitCBO built it, "n-UM".
            ' For example, unit 2 with StrUM2 "CS" gives "2-CS". A blank or unrecognized unit
            ' falls back to the standard selling unit for the label and selects "None".
            Select Case Val(mobjItem.StrUnit)
                Case 1
                    lblCurUnit.Text = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM1
                    cboUnit.SelectedItem = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM1
                Case 2
                    lblCurUnit.Text = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM2
                    cboUnit.SelectedItem = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM2
                Case 3
                    lblCurUnit.Text = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM3
                    cboUnit.SelectedItem = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM3
                Case 4
                    lblCurUnit.Text = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM4
                    cboUnit.SelectedItem = Val(mobjItem.StrUnit) & "-" & mobjItem.ObjDEItem.StrUM4
                Case Else
                    Select Case mobjItem.ObjDEItem.StrStdSell
                        Case 1
                            lblCurUnit.Text = mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM1
                        Case 2
                            lblCurUnit.Text = mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM2
                        Case 3
                            lblCurUnit.Text = mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM3
                        Case 4
                            lblCurUnit.Text = mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM4
                        Case Else
                            lblCurUnit.Text = "Unknown"
                    End Select

                    ' "None" reads as 0 through Val, which equals mintCurUnit for a blank unit, so
                    ' this selection alone does not count as a change.
                    cboUnit.SelectedIndex = 0
            End Select

            'load std sell unit
            Select Case mobjItem.ObjDEItem.StrStdSell
                Case 1
                    lblStdSellUnit.Text = "Standard Selling Unit: " & mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM1
                Case 2
                    lblStdSellUnit.Text = "Standard Selling Unit: " & mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM2
                Case 3
                    lblStdSellUnit.Text = "Standard Selling Unit: " & mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM3
                Case 4
                    lblStdSellUnit.Text = "Standard Selling Unit: " & mobjItem.ObjDEItem.StrStdSell & "-" & mobjItem.ObjDEItem.StrUM4
                Case Else
                    lblStdSellUnit.Text = "Standard Selling Unit: Unknown"
            End Select

            '4- Load pricing
            lblRegPrice.Text = mobjItem.StrUP
            ' A zero price means no override is set.
            If Val(mobjItem.StrPrice) = 0 Then
                lblCurPrice.Text = "None"
            Else
                lblCurPrice.Text = mobjItem.StrPrice
            End If

            'decide if pricing info should be displayed based on settings
            If ObjSettings.BlnAllowPriceChg Then
                'set the controls to be visible and enabled
                grpPrice.Enabled = True
            Else
                grpPrice.Enabled = False
            End If

            'check if CR credit reasons are used
            If mstrOrderType = "C" Then
                'this scrren used negative prices
                grpCR.Visible = True

                'Populate credit reason information.
                lblDefReason.Text = mstrDefReason
                lblCurReason.Text = mstrCurReason

                ' Only credit orders get a selection here. A stored line reason wins over the
                ' default. Both are matched on the first character of each combo item, so a stored
                ' value longer than one character never matches. An empty item text would throw,
                ' and LoadUI would return False.
                If mobjItem.StrCR = StrNull Then
                    cboReason.SelectedIndex = -1

                Else
                    For i = 0 To cboReason.Items.Count - 1
                        If mstrCurReason.Trim <> "" Then
                            'if line reason exists, load it and use it
                            If mstrCurReason = cboReason.Items(i).ToString.Substring(0, 1) Then
                                cboReason.SelectedIndex = i
                                Exit For
                            End If
                        Else
                            'if default reason exists load it
                            If mstrDefReason = cboReason.Items(i).ToString.Substring(0, 1) Then
                                cboReason.SelectedIndex = i
                                Exit For
                            End If
                        End If
                    Next

                End If

            Else
                'this screen uses stardard prices so no CR field.
                grpCR.Visible = False
            End If

            'Display save/cancel buttons if changes occur
            DisplayUIButtons()

            'exit this function with true since UI successfully loaded
            Return True

        Catch exException As Exception
            'functin failed so exit with an exception
            mstrError = exException.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Enables btnSave only when some control differs from its loaded value. Every check has to run
    ''' without throwing for the button state to change, because the empty Catch leaves btnSave as
    ''' it was.
    ''' </summary>
    Private Sub DisplayUIButtons()
        '=====================================================================
        ' PROCEDURE :   DisplayUIButtons()
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   Enable or disable the save button
        ' INPUT     :   Procedure has no inputs
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to show and hide UI parts
        '=====================================================================

        Dim blnChanges As Boolean

        Try
            blnChanges = False

            '1- check if quantity changed
            mintChgQty = Val(txtQty.Text.Trim)
            ' A blank or zero quantity means keep the current one, so it never counts as a change.
            If mintChgQty > 0 Then
                If mintCurQty <> mintChgQty Then
                    blnChanges = True
                End If
            End If

            '2- check if price changed
            msngChgPrice = Val(txtNewPrice.Text.Trim)
            ' The same rule applies to price: blank or zero keeps the current override.
            If msngChgPrice > 0 Then
                If msngCurPrice <> msngChgPrice Then
                    blnChanges = True
                End If
            End If

            '3- check if units changed
            If cboUnit.SelectedIndex >= 0 Then
                mintChgUnit = Val(cboUnit.SelectedItem.ToString)
            Else
                mintChgUnit = mintCurUnit
            End If
            ' Val stops at the dash in the item text, so "3-BX" gives 3 and "None" gives 0. An
            ' empty selection keeps the current unit.
            If mintChgUnit <> mintCurUnit Then
                blnChanges = True
            End If

            'check if reasons changed
            If cboReason.SelectedIndex >= 0 Then
                mstrChgReason = cboReason.SelectedItem.ToString.Substring(0, 1)
            Else
                mstrChgReason = mstrCurReason
            End If
            ' Only the first character of the selected item is compared. With no reason selected
            ' the current reason is kept.
            If mstrChgReason <> mstrCurReason Then
                blnChanges = True
            End If

            If blnChanges Then
                btnSave.Enabled = True
            Else
                btnSave.Enabled = False
            End If


        Catch exException As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Enter with a non-zero quantity saves straight away, while Enter on an empty box does
    ''' nothing.
    ''' </summary>
    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
        '=====================================================================
        ' PROCEDURE :   txtQty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtQty.KeyDown
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect keydown event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       KeyEventArgs - handles key down methods
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when enter key is hit on quantity
        '               and will perform a save instead of a cancel
        '=====================================================================

        Try
            Dim strNumVal As String = txtQty.Text.Trim

            Select Case e.KeyCode
                Case Keys.Enter
                    'PerformSave
                    If strNumVal.Length > 0 Then
                        ' Only digits can be typed, so this catches entries such as "0" or "000".
                        If Val(strNumVal) = 0 Then
                            Beep()
                            StrMessage("Invalid quantity")
                            txtQty.Focus()
                            txtQty.Select(0, strNumVal.Length)
                        Else
                            PerformSave()
                        End If
                    End If
                Case Else
                    mstrError = e.KeyCode
            End Select

        Catch exException As Exception
            mstrError = exException.Message()
            StrMessage(mstrError, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Filters typed characters only. Pasted text reaches TxtQty_TextChanged and ValidateQty
    ''' without passing through this filter.
    ''' </summary>
    Private Sub TxtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        '=====================================================================
        ' PROCEDURE :   txtQty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect keypress event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       KeyPressEventArgs - handles key press methods
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to handle the types of key strokes
        '               that can be entered in a field
        '=====================================================================

        Try
            Dim strNumVal As String = txtQty.Text.Trim
            Dim strFieldName As String = "Quantity"
            Dim intMaxLength As Integer = 3


            'Accept numeric entry only
            Select Case e.KeyChar
                ' Marking Enter as handled keeps the text box from acting on it. The save starts
                ' from TxtQty_KeyDown.
                Case ChrW(Keys.Enter)
                    e.Handled = True
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ' strNumVal is the text before this key is added, so a fourth digit is refused
                    ' and typed quantities stop at 999, below the 99,999 limit in ValidateQty.
                    If strNumVal.Length >= intMaxLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName + " cannot be greater than " + intMaxLength.ToString + " digits.")
                    Else
                        ' This runs before the digit reaches the box, so it sees the old text.
                        ' TxtQty_TextChanged runs again with the new text.
                        DisplayUIButtons()
                    End If
                ' Backspace falls through with Handled left False, so the box deletes normally.
                Case ChrW(Keys.Back)
                Case Else
                    Beep()
                    e.Handled = True
                    StrMessage("Not a valid number (" + e.KeyChar + ")")
            End Select

        Catch exException As Exception
            mstrError = exException.Message()
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub TxtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        '=====================================================================
        ' PROCEDURE :   txtQty_TextChanged(sender As Object, e As System.EventArgs) Handles txtQty.TextChanged
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect text change event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles text changed events
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when text has changed on
        '               quantity and then display and undisplay
        '=====================================================================

        DisplayUIButtons()
    End Sub
    Private Sub TxtQty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.Validated
        '=====================================================================
        ' PROCEDURE :   txtQty_Validated(sender As Object, e As System.EventArgs) Handles txtQty.Validated
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   validate the quantity handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles validation methods
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to store the quantity entered
        '=====================================================================

        Try
            lblMessage.Text = ""
            ' Writes the raw text into the shared item as soon as the box loses focus, before any
            ' save. btnCancel has CausesValidation off, so moving to it does not raise this
            ' handler, and PerformCancel restores the loaded value in any case.
            mobjItem.StrQty = txtQty.Text

        Catch exException As Exception
            mstrError = exException.Message()
            lblMessage.Text = mstrError
        End Try
    End Sub

    ''' <summary>
    ''' Blank or zero keeps the current quantity, and the accepted range is 1 to 99,999. Text too
    ''' large for an Integer throws OverflowException on conversion, which is caught and returned as
    ''' False with its message in mstrError.
    ''' </summary>
    Private Function ValidateQty() As Boolean
        '=====================================================================
        ' PROCEDURE :   ValidateQty() As Boolean
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   validate the quantity handle
        ' INPUT     :   Procedure has no inputs
        ' RETURNS   :   Boolean: true - validation successful,
        '                          false - validation failed
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to validate qty
        '=====================================================================

        Try

            mintChgQty = Val(txtQty.Text)

            If mintChgQty = 0 Then
                ' A current quantity of 0 makes this fail the "less than or equal to 0" check, so
                ' a line loaded with no quantity needs one entered before saving.
                mintChgQty = mintCurQty
            End If

            If mintChgQty > 99999 Then
                Throw New Exception("Quantity can't be greater than 99,999.")
            ElseIf mintChgQty <= 0 Then
                Throw New Exception("Quantity can't be less than or equal to 0.")
            End If

            'Pass validation
            Return True


        Catch exException As Exception
            mstrError = exException.Message()
            Return False
        End Try
    End Function
    Private Sub CboUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnit.SelectedIndexChanged
        '=====================================================================
        ' PROCEDURE :   cboUnit_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboUnit.SelectedIndexChanged
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect index change event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles SelectedIndexChanged event
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when index on units changed and perform
        '               appropriate action
        '=====================================================================

        Try
            DisplayUIButtons()

        Catch exception As Exception
            StrMessage(exception.Message, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the unit list as "None" followed by "n-UM" items for units 1 to 4. The standard
    ''' selling unit and any unit with a blank name are always left out. Units 2 to 4 need their
    ''' sale flag set to "Y", while unit 1 needs it only when pblnCredit is False.
    ''' </summary>
    Private Function PopulateUnitCBO(ByVal pobjItem As ClsDEPSelItem, Optional ByVal pblnCredit As Boolean = False) As Boolean
        '=====================================================================
        ' PROCEDURE :   PopulateUnitCBO(ByVal pobjItem As ClsDEPSelItem, Optional byval pblnCredit as Boolean = false) As Boolean
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   Populate CBO with unit options
        ' INPUT     :
        '   pobjItem     :       ClsDEPSelItem - object with item information
        '   pblnCredit   :       Boolean - True - CR screen - shows all units
        '                                - False - no CR screen - shows limited units
        ' RETURNS   :   Boolean: true - load successful,
        '                          false - load failed
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to populate a CBO with proper unit information
        '=====================================================================
        Try
            lblMessage.Text = ""

            cboUnit.Items.Clear()
            cboUnit.Items.Add("None")

            If pblnCredit Then
                'unit 1 is offered on returns even when not flagged for sale
                If pobjItem.ObjDEItem.StrStdSell <> "1" Then
                    If pobjItem.ObjDEItem.StrUM1.Trim.Length > 0 Then
                        cboUnit.Items.Add("1" + "-" + pobjItem.ObjDEItem.StrUM1)
                    End If
                End If
            Else
                'populate CBO only with units available for regular orders
                If pobjItem.ObjDEItem.StrU1ss = "Y" Then
                    If pobjItem.ObjDEItem.StrStdSell <> "1" Then
                        If pobjItem.ObjDEItem.StrUM1.Trim.Length > 0 Then
                            cboUnit.Items.Add("1" + "-" + pobjItem.ObjDEItem.StrUM1)
                        End If
                    End If
                End If
            End If

            If pobjItem.ObjDEItem.StrU2ss = "Y" Then
                If pobjItem.ObjDEItem.StrStdSell <> "2" Then
                    If pobjItem.ObjDEItem.StrUM2.Trim.Length > 0 Then
                        cboUnit.Items.Add("2" + "-" + pobjItem.ObjDEItem.StrUM2)
                    End If
                End If
            End If

            If pobjItem.ObjDEItem.StrU3ss = "Y" Then
                If pobjItem.ObjDEItem.StrStdSell <> "3" Then
                    If pobjItem.ObjDEItem.StrUM3.Trim.Length > 0 Then
                        cboUnit.Items.Add("3" + "-" + pobjItem.ObjDEItem.StrUM3)
                    End If
                End If
            End If

            If pobjItem.ObjDEItem.StrU4ss = "Y" Then
                If pobjItem.ObjDEItem.StrStdSell <> "4" Then
                    If pobjItem.ObjDEItem.StrUM4.Trim.Length > 0 Then
                        cboUnit.Items.Add("4" + "-" + pobjItem.ObjDEItem.StrUM4)
                    End If
                End If
            End If

            Return True

        Catch exception As Exception
            'function failed so exit with an exception
            mstrError = exception.Message
            lblMessage.Text = mstrError
            Return False
        End Try

    End Function
    '-------- Price------------
    Private Sub TxtPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewPrice.KeyDown
        '=====================================================================
        ' PROCEDURE :   txtPrice_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNewPrice.KeyDown
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect keydown event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       KeyEventArgs - handles key down methods
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when enter key is hit on price field
        '               and will perform a save instead of a cancel
        '=====================================================================

        Try
            Dim strNumVal As String = txtNewPrice.Text.Trim

            Select Case e.KeyCode
                Case Keys.Enter
                    'PerformSave
                    If strNumVal.Length > 0 Then
                        ' Text reading as zero, such as "0.00", is refused here, even though
                        ' ValidatePrice treats zero as keeping the current override.
                        If Val(strNumVal) = 0 Then
                            Beep()
                            StrMessage("Invalid Price")
                            txtNewPrice.Focus()
                            txtNewPrice.Select(0, strNumVal.Length)
                        Else
                            PerformSave()
                        End If
                    End If
                Case Else
                    mstrError = e.KeyCode
            End Select

        Catch exException As Exception
            mstrError = exException.Message()
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub TxtPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPrice.KeyPress
        '=====================================================================
        ' PROCEDURE :   txtPrice_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewPrice.KeyPress
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect keypress event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       KeyPressEventArgs - handles key press methods
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to handle the types of key strokes
        '               that can be entered in a field
        '=====================================================================

        Try
            Dim strNumVal As String = txtNewPrice.Text.Trim
            Dim strFieldName As String = "Price"
            Dim intMaxLength As Integer = 5


            'Accept numeric entry only
            Select Case e.KeyChar
                Case ChrW(Keys.Enter)
                    e.Handled = True
                ' A decimal point is refused when the text already holds five characters or when a
                ' point already sits after the first character.
                Case "."
                    If strNumVal.Length >= intMaxLength Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName + " cannot be greater than " + intMaxLength.ToString + " digits.")
                    Else
                        If strNumVal.IndexOf(".") > 0 Then
                            Beep()
                            e.Handled = True
                            StrMessage(strFieldName + " can only have one decimal point.")
                        End If
                    End If
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ' The check uses the value before the key is added, so a digit is refused only
                    ' once the existing text already reads above 999. For example, "99.9" still
                    ' accepts another digit.
                    If Val(strNumVal) > 999 Then
                        Beep()
                        e.Handled = True
                        StrMessage(strFieldName + " cannot be greater than 999.99.")
                    End If
                Case ChrW(Keys.Back)
                Case Else
                    Beep()
                    e.Handled = True
                    StrMessage("Not a valid number (" + e.KeyChar + ")")
            End Select

        Catch exException As Exception
            mstrError = exException.Message()
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub TxtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewPrice.TextChanged
        '=====================================================================
        ' PROCEDURE :   txtPrice_TextChanged(sender As Object, e As System.EventArgs) Handles txtNewPrice.TextChanged
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect text change event of  UI handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles text changed events
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when price has changed and then
        '               enable or disable the save button
        '=====================================================================

        Try
            DisplayUIButtons()
        Catch exception As Exception
        End Try
    End Sub
    Private Sub TxtPrice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewPrice.Validated
        '=====================================================================
        ' PROCEDURE :   txtPrice_Validated(sender As Object, e As System.EventArgs) Handles txtNewPrice.Validated
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   validate the price handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles validation methods
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to store the price entered
        '=====================================================================

        Try
            lblMessage.Text = ""
            ' As with quantity, the raw text goes into the item when the box loses focus, ahead of
            ' any save, and PerformCancel restores it.
            mobjItem.StrPrice = txtNewPrice.Text
            DisplayUIButtons()

        Catch exception As Exception
            mstrError = exception.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    ''' <summary>
    ''' Produces the override to store, rounded to two decimals. Zero or an unchanged entry keeps
    ''' the current override, and a value equal to the regular price becomes 0, meaning no override.
    ''' Example with a regular price of 12.50: entering 12.5 stores 0, and entering 11.999 stores
    ''' 12.00.
    ''' </summary>
    Private Function ValidatePrice() As Boolean
        '=====================================================================
        ' PROCEDURE :   ValidatePrice() As Boolean
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   validate the price handle
        ' INPUT     :   Procedure has no inputs
        ' RETURNS   :   Boolean: true - validation successful,
        '                          false - validation failed
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to validate price
        '=====================================================================

        Try

            msngChgPrice = Val(txtNewPrice.Text)

            If msngChgPrice = 0 Then
                ' FormatNumber returns text, which is converted back to Single here, so the result
                ' is the value rounded to two places.
                msngChgPrice = FormatNumber(msngCurPrice, 2)
            ElseIf msngChgPrice = msngCurPrice Then
                msngChgPrice = FormatNumber(msngCurPrice, 2)
            Else
                msngChgPrice = FormatNumber(msngChgPrice, 2)
            End If

            ' This runs after rounding, so an entry that rounds to the regular price also clears
            ' the override.
            If msngChgPrice = msngRegPrice Then
                msngChgPrice = FormatNumber(0, 2)
            End If

            If msngChgPrice > 999.99 Then
                Throw New Exception("Price can't be greater than 999.99")
            ElseIf msngChgPrice < 0 Then
                Throw New Exception("Price can't be less than or equal to 0.")
            End If

            'Pass validation
            Return True


        Catch exException As Exception
            mstrError = exException.Message()
            Return False
        End Try
    End Function

    Private Sub CboReason_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReason.SelectedIndexChanged
        '=====================================================================
        ' PROCEDURE :   cboReason_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboReason.SelectedIndexChanged
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   detect CBO change event of  UI handle for reason field
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles SelectedIndexChanged event
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when reason has changed and then
        '               enable or disable the save button
        '=====================================================================

        Try
            ' The first character of the item is the reason code that is compared and saved. An
            ' empty selection throws and only shows the message.
            mstrChgReason = cboReason.SelectedItem.ToString.Substring(0, 1)
            DisplayUIButtons()
        Catch exception As Exception
            StrMessage(exception.Message, 0)
        End Try
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '=====================================================================
        ' PROCEDURE :   btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   cancel button handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles cancel button click event
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when cancel button is clicked
        '=====================================================================

        Try
            lblMessage.Text = ""
            PerformCancel()
            Close()

        Catch exception As Exception
            mstrError = exception.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        '=====================================================================
        ' PROCEDURE :   btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   handles the save button click event to perform the save
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles save button click event
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to detect when save button is clicked
        '=====================================================================

        Try
            PerformSave()

        Catch exException As Exception
            'procedure failed so display an exception
            Me.Cursor = Cursors.Arrow
            mstrError = exException.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    ''' <summary>
    ''' Validates and writes quantity, price, reason and unit into mobjItem in that order, then
    ''' closes. Each field is written as soon as its check passes, so a failure at a later step
    ''' leaves the earlier fields already changed, with the form still open and the message shown.
    ''' </summary>
    Private Sub PerformSave()
        '=====================================================================
        ' PROCEDURE :   PerformSave()
        ' CREATION  :   02/11/2022
        ' PURPOSE   :   Save Record
        ' INPUT     :   Procedure has no inputs
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to store the changes into the orderline
        '=====================================================================

        Try
            lblMessage.Text = ""
            Me.Cursor = Cursors.WaitCursor

            'set the app to know a save was peformed
            mblnSAved = True

            '1- validate Quantity
            If Not ValidateQty() Then
                Throw New Exception(mstrError)
            Else
                ' A blank or zero entry has already been replaced by the current quantity in
                ' ValidateQty.
                mobjItem.StrQty = mintChgQty.ToString
            End If


            '4- validate Price
            If Not ValidatePrice() Then
                Throw New Exception(mstrError)
            Else
                ' "F2" always gives two decimals and no group separator: 12.5 becomes "12.50", and a
                ' cleared override is stored as "0.00".
                mobjItem.StrPrice = msngChgPrice.ToString("F2", Globalization.CultureInfo.InvariantCulture)
            End If

            '5- Load reason change into orderline
            If cboReason.SelectedIndex < 0 Then
                ' No reason selected, so the line keeps its stored reason.
            ElseIf mstrDefReason = cboReason.SelectedItem.Substring(0, 1) Then
                ' Choosing the default reason stores a single space rather than the code.
                mobjItem.StrCR = " "
            Else
                mobjItem.StrCR = cboReason.SelectedItem.Substring(0, 1)
            End If


            '6--update unit into orderline
            If mintCurUnit <> mintChgUnit Then
                ' mintChgUnit holds the value from the last DisplayUIButtons run. The stored unit
                ' is the leading number of the combo text, so choosing "None" stores 0.
                mobjItem.StrUnit = Val(cboUnit.Text)
            End If

            'Cursor
            Me.Cursor = Cursors.Arrow

            Me.Close()

        Catch exException As Exception
            'procedure failed so display an exception
            Me.Cursor = Cursors.Arrow
            mstrError = exException.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub PerformCancel()
        '=====================================================================
        ' PROCEDURE :   PerformCancel()
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   Cancel out of record save
        ' INPUT     :   Procedure has no inputs
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to cancel record save and close screen
        '=====================================================================

        Try
            ' Puts back the values captured at load, which undoes anything the Validated handlers
            ' wrote.
            lblMessage.Text = ""
            Me.Cursor = Cursors.WaitCursor

            'set the app to know a cancel was peformed
            mblnSAved = False

            'revert order changes
            mobjItem.StrQty = mintCurQty.ToString
            mobjItem.StrUnit = mintCurUnit.ToString
            ' The restored text can differ from what was loaded: a price of "12.50" comes back as
            ' "12.5", a blank unit as "0" and a quantity of "005" as "5".
            mobjItem.StrPrice = msngCurPrice.ToString
            mobjItem.StrCR = mstrCurReason

            'Cursor
            Me.Cursor = Cursors.Arrow

            Me.Close()

        Catch exException As Exception
            'procedure failed so display an exception
            Me.Cursor = Cursors.Arrow
            mstrError = exException.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        '=====================================================================
        ' PROCEDURE :   btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' CREATION  :   04/11/2022
        ' PURPOSE   :   help button handle
        ' INPUT     :
        '   sender  :       Object - sender object
        '   e       :       EventArgs - handles help button click event
        ' RETURNS   :   Procedure has no returns.
        ' ERRORS    :
        ' COMMENT   :   Procedure is used to open the help file when help button is clicked
        '=====================================================================

        Dim strFilename As String

        Try

            ' StrInstallPath is joined without a separator, so it must end with one.
            strFilename = ObjSettings.StrInstallPath & "DEPHelp\DEPLineEdit.pdf"
            If IO.File.Exists(strFilename) Then
                ' Opens the PDF with whatever program Windows has associated with that file type.
                System.Diagnostics.Process.Start(strFilename)
            Else
                Throw New Exception("Help file has not been installed.")
            End If

        Catch exException As Exception
            'procedure failed so display an exception
            Me.Cursor = Cursors.Arrow
            mstrError = exException.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub BtnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        Try
            StrMessage("Click to display help in PDF format.  Adobe reader will be needed to view the help file.")
        Catch exception As Exception
            StrMessage("")
        End Try
    End Sub
    Private Sub BtnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        Try
            lblMessage.Text = ""
        Catch exception As Exception
            StrMessage("")
        End Try
    End Sub
    '----------Message Handling--------------------------
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        ' A blank message with pintColor 0 clears lblMessage. A positive pintColor adds the
        ' "Error : " prefix.
        Dim clrNormal As Color = Color.Black
        Dim clrError As Color = Color.Red

        'Set color for message
        If pintColor > 0 Then
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " + pstrMessage
            End If
        ElseIf pstrMessage.Trim.Length > 0 Then
            lblMessage.Text = pstrMessage
        Else
            lblMessage.Text = ""
        End If
        lblMessage.ForeColor = If(pintColor > 0, clrError, clrNormal)

    End Sub
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)


        ' A blank message shows nothing, neither in the label nor as a message box.
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        'Set color for message
        If pintColor > 0 Then
            lblMessage.Text = "Error : " + pstrMessage

            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName + " - Error")

        Else
            lblMessage.Text = pstrMessage

            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName + " - Message")

        End If

    End Sub
    '---------------TABLET DISPLAY FUNCTIONS ----------------------
    Private Sub InitTabletEvents()
        Try

            StrMessage("Initializing Tablet Functions...")

            ' The display-change handler is attached only when screen rotation is enabled in
            ' settings.
            If Not ObjSettings.BlnScreenRotate Then
                Exit Sub
            End If

            'This procedure is able to detect screen rotation
            AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation

        Catch exException As Exception
            mstrError = exException.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    Private Sub DetectScreenRotation(ByVal sender As Object, ByVal e As EventArgs)
        Try
            StrMessage("Screen Rotation Detected: " + gobjSettings.Orientation())
            Dim rect As Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)
        Catch exException As Exception
            mstrError = exException.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    Private Sub FrmDEPOrderLine_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
End Class
