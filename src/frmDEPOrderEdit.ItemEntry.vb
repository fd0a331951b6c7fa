' Handles the item-entry part of order editing: an item number typed or scanned into txtItemNo is
' looked up, checked against ordering rules, and turned into a list of selectable units before
' focus moves on to quantity. Pressing Enter while quantity entry is off, or leaving the item box,
' calls ValidateItem2. ValidateItem2 picks the order, guaranteed-return or other path from the
' selected order's type, and each path fetches the item, fills cboItemUnit, then calls
' FocusOnQtyBox or FocusOnItemUPCBox. The looked-up item is kept in mobjItem2, which each lookup
' replaces; the rule checks then read it and the unit loaders receive it, so the lookup must run
' first. Failures are stored in mstrError and shown through StrMessage rather than raised, and the
' same code also turns lines-grid header clicks into sort changes, cell clicks into detail
' screens, and opens the voids report as a modal dialog.
Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the text of the most recent caught error; each handler sets it and then passes it to
    ''' StrMessage, so it reflects only the last failure.
    ''' </summary>
    Dim mstrError As String = ""
    Dim mstrMessage As String = ""
    Dim mstrOrdNum As String = ""
    Public mblnLoading As Boolean = True
    Dim mblnAlreadyLoaded As Boolean = False
    Public str10KeyResult As String = ""

#Region "        VOIDS REPORT"
    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   LoadVoidsReport
    ' Modified: 4/13/2016
    '-------------------------------------------------------------------------------------------------'
    Private Function LoadVoidsReport() As Boolean
        ' Assigning to the function name sets the default result, which stays False only if the
        ' outer Try fails before the success assignment is reached.
        LoadVoidsReport = False

        Try
            StrMessage("", 0)
            dgDO.Cursor = Cursors.WaitCursor

            ' Errors from the dialog itself are reported here and swallowed, so the function still
            ' returns True when the report window fails to open or close.
            Try
                ' The form reference is shared outside this method and is rebuilt on demand,
                ' because the end of this block always sets it back to Nothing.
                If frmVoidsReport Is Nothing Then frmVoidsReport = New FrmDEPVoidsReport
                ' An existing parent is kept, so the dialog stays tied to whichever form first
                ' claimed it.
                If frmVoidsReport.frmParent Is Nothing Then frmVoidsReport.frmParent = Me
                ' ShowDialog blocks until the report closes; the close, dispose and clear that
                ' follow release the window so the next call starts from a fresh instance.
                frmVoidsReport.ShowDialog()
                frmVoidsReport.Close()
                frmVoidsReport.Dispose()
                frmVoidsReport = Nothing

            Catch ex As Exception
                StrMessage(ex.Message, 0)
            End Try

            LoadVoidsReport = True

        Catch ex As Exception
            LoadVoidsReport = False
            mstrError = ex.Message
            StrMessage(mstrError, 1)

        Finally
            ' Runs on every path, so the grid cursor returns to the arrow even when an error
            ' escaped the inner handler.
            dgDO.Cursor = Cursors.Arrow

        End Try
    End Function
#End Region

#Region "        COMPANY CONTACT INFO"
    ''' <summary>
    ''' These initializers run when the form instance is built, before the constructor body, so
    ''' ObjSettings must already hold its values by then; later changes to the settings are not
    ''' picked up by these strings.
    ''' </summary>
    Dim strCompanySite As String = "http://" & ObjSettings.StrCompanySite
    Dim strCompanyEmail As String = ObjSettings.StrCompanyEmail
    Dim strDCSite As String = ObjSettings.StrDCSite
    Dim strDCUser As String = "User: " & ObjSettings.StrDCUser
    Dim strInfobateLink As String = "http://" & ObjSettings.StrInfobateSite
#End Region


#Region "    COLUMNS HEADERS"
    Dim mstrPrevCustNum As String = ""

    ''' <summary>
    ''' Each grid column caption is paired with a length value declared beside it.
    ''' </summary>
    Dim mstrRouteHeader As String = "Route"
    Dim mintRouteLength As Integer = 6
    Dim mstrPOHeader As String = "PO"
    Dim mintPOLength As Integer = 22


    Dim mstrMsgHeader As String = "Message"
    Dim mintMsgLength As Integer = 22

    Public mintFilterBy As Integer = 0
    Public mstrFilterBy As String = ""

#End Region

    Dim mstrSelItemNo As String = ""
    Dim mstrSelUnit As String = ""
    Dim mintSelItemRow As Integer = -1
    Dim mintSelItemCol As Integer = -1
    Dim mblnAlreadyInGrid As Boolean = False
    Dim mintItemIndex As Integer = -1
    Dim mblnFirstMessage As Boolean = False
    ''' <summary>
    ''' Starts as LineNum, the column the header-click logic treats as the current sort column; a
    ''' click on the header matching it flips the direction instead of changing the column.
    ''' </summary>
    Dim mstrPrevColName As String = "LineNum"


    ''' <summary>
    ''' Handling this event with an empty body stops the DataGridView from showing its default error
    ''' dialog, so bad cell values are ignored silently.
    ''' </summary>
    Private Sub DgLines_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgLines.DataError

    End Sub

    Private Sub DgLines_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgLines.CellClick
        Try
            ' Clicks on the row header column report index -1 and are ignored.
            If e.ColumnIndex < 0 Then Return

            Dim strTempColName As String = dgLines.Columns(e.ColumnIndex).Name

            If e.RowIndex < 0 Then
                'User clicked on header
                Try
                    ' A second click on the header that last set the sort flips the descending box
                    ' rather than reselecting the column.
                    If strTempColName = mstrPrevColName Then
                        ' The second equals sign is a comparison, so this assigns the opposite of
                        ' the current state: checked becomes unchecked and unchecked becomes
                        ' checked.
                        chkSortDesc.Checked = chkSortDesc.Checked = False
                    Else
                        ' Selecting the column in the sort combo is what drives the resort; the
                        ' name is remembered only if the combo ends up holding it, so a column the
                        ' combo cannot show does not become the repeat-click target.
                        cboSortLinesBy.SelectedItem = strTempColName
                        If cboSortLinesBy.SelectedItem = strTempColName Then
                            mstrPrevColName = strTempColName
                        End If
                    End If
                Catch ex As Exception
                    ' On any failure the combo is put back to the last column that sorted, and the
                    ' user is told the column cannot be used.
                    cboSortLinesBy.SelectedItem = mstrPrevColName
                    StrMessage("Can't sort by that column.", 0)
                End Try
                Return
            End If

            Try
                ' Only data-row clicks reach here; Qty and UM open the quantity screen, CR opens
                ' the line editor, and every other column does nothing.
                Select Case strTempColName
                    Case "Qty"
                        ShowQtyScreen()

                    Case "CR"
                        ShowEditLineScreen()

                    Case "UM"
                        ShowQtyScreen()

                    Case Else
                        Return
                End Select

            Catch ex As Exception
                StrMessage("Could not open detail.", 0)
            End Try

        Catch
        End Try
    End Sub


    Private Sub DgLines_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgLines.RowsAdded
        ' Fires for each add event, including those raised while the grid is being filled, so
        ' prices are recalculated after every insertion.
        UpdatePrices()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ChkSortByNum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSortByNum.CheckedChanged
        Try
            If chkSortByNum.Checked Then
                ' The choice is stored in the shared class settings as the field to sort by, class
                ' number or class name.
                ObjSettings.ObjClasses.StrSortBy = ("ClsNum")
            Else
                ObjSettings.ObjClasses.StrSortBy = ("ClsName")
            End If
        Catch
        End Try
    End Sub

    Private Sub ChkQtyEntry_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkQtyEntry.CheckedChanged
        ' FocusOnQtyBox tests this box and txtQty.Enabled together, so turning this off makes item
        ' entry skip straight to quantity validation.
        If chkQtyEntry.Checked Then
            txtQty.Enabled = True
        Else
            txtQty.Enabled = False
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   TxtItemNo_KeyDown
    ' Modified: 8/8/2016
    '-------------------------------------------------------------------------------------------------'
    Private Sub TxtItemNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItemNo.KeyDown
        Dim pstrItemUPC As String
        Dim pstrQty As String

        Try
            pstrItemUPC = txtItemNo.Text.Trim
            pstrQty = txtQty.Text

            Select Case e.KeyCode
                Case Keys.Enter
                    ' With the quantity box enabled, Enter only moves the cursor there and selects
                    ' its existing text so typing replaces it; the item itself is checked by the
                    ' Validated handler when focus leaves the item box.
                    If txtQty.Enabled Then
                        txtQty.Focus()
                        txtQty.Select(0, pstrQty.Length)
                    Else
                        ' Without quantity entry each scan is taken as a quantity of one, and the
                        ' item is validated immediately.
                        txtQty.Text = "1"
                        ValidateItem2()
                    End If

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtItemNo_Validated(sender As Object, e As System.EventArgs) Handles txtItemNo.Validated
        ' An empty box is left alone, so tabbing through the field does not raise the "enter item
        ' number" error.
        If txtItemNo.Text.Trim.Length = 0 Then Exit Sub

        ' The quantity is checked only after the item passes, by the focus step of the item check.
        If Not ValidateItem2() Then
            Return
        End If

    End Sub

#Region "        GET ITEM INFO"

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   ValidateItem2
    ' Modified: 8/8/2016
    '-------------------------------------------------------------------------------------------------'
    Public Function ValidateItem2() As Boolean
        ' The trimmed text is what gets validated and what sizes the selection when focus returns
        ' to the item box.
        Dim pstr As String = txtItemNo.Text.Trim

        Try
            ' Thrown rather than returned so the catch below beeps, reports and resets focus the
            ' same way as for any other failure.
            If pstr.Length = 0 Then Throw New Exception("Enter item number before pressing Enter")

            ' The selected order type picks the rule set: 0 is a normal order, 1 a guaranteed
            ' return, and any other value uses the generic path.
            Select Case ObjSettings.ObjSelOrder.IntType

                Case 0 'Order Type
                    ValidateItemForOrder(pstr)
                Case 1 'Guaranteed Return Type
                    ValidateItemForCredit(pstr)
                Case Else
                    ValidateItemForOther(pstr)
            End Select

            ' True means the dispatch ran; each branch catches its own errors and moves focus
            ' itself, so an item the branch rejected can still return True here.
            Return True

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            ' The item box is cleared and focused so the next scan starts fresh.
            FocusOnItemUPCBox(pstr)
            Return False
        End Try
    End Function

#Region "        FOCUS ON"
    ''' <summary>
    ''' Returns the caret to the item box after a failed lookup; pstr is used only to size the
    ''' selection.
    ''' </summary>
    Private Sub FocusOnItemUPCBox(ByVal pstr As String)
        Try
            txtItemNo.Focus()
            ' Clearing before selecting means the selection covers no text; the empty catch keeps
            ' a focus problem from interrupting entry.
            txtItemNo.Text = ""
            txtItemNo.Select(0, pstr.Length)
        Catch
        End Try
    End Sub

    Private Sub FocusOnQtyBox(ByVal pstr As String)
        Try
            ' With quantity entry off, or the box disabled (a label batch's fixed 1), there is
            ' nothing to type, so the quantity already in the box is validated right away.
            If chkQtyEntry.Checked AndAlso txtQty.Enabled Then
                txtQty.Focus()
                txtQty.Text = ""
                txtQty.Select(0, pstr.Length)
            Else
                ValidateQty()
            End If

        Catch
        End Try
    End Sub

#End Region

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   ValidateItemForOrder
    ' Description: Make business decisions if item can be ordered.
    ' Modified: 12/5/2008
    '-------------------------------------------------------------------------------------------------'
    Public Sub ValidateItemForOrder(ByVal pstr As String)
        Try
            ' Success hands control to the quantity step; failure sends the user back to the item
            ' box.
            If GetItemDetailsForOrder(pstr) Then
                FocusOnQtyBox(pstr)
            Else
                FocusOnItemUPCBox(pstr)
            End If

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   GetItemDetailsForOrder
    ' Description: Use txtItemNo.Text to find the item.
    ' Modified: 4/11/2016 - Menu option for order by item number.
    '-------------------------------------------------------------------------------------------------'

    Private Function GetItemDetailsForOrder(ByVal pstr As String) As Boolean
        ' The result starts False, and only a lookup that passes every check sets it True.
        GetItemDetailsForOrder = False
        Dim strMessage As String = ""

        Try
            Const PROCESS As String = "GetItemDetailsForOrder"
            ' Each step appends a line to the shared log in strDBCnnLog, giving a trace of how the
            ' lookup went.
            ObjSettings.strDBCnnLog &= (PROCESS & ": " & vbNewLine)

            ' The previous item object is cleaned up before a new one replaces it, so only one
            ' lookup object is held at a time and the later checks and unit loading all read this
            ' new one.
            If mobjItem2 IsNot Nothing Then
                ObjSettings.strDBCnnLog &= ("...clean up mobjItem2 " & vbNewLine)
                mobjItem2.Cleanup()
                mobjItem2 = Nothing
            End If

            mobjItem2 = New ClsSQLItem

            ' Six characters is treated as an item number and tried with a direct load first; for
            ' example 123456 loads directly, while 12345 or a longer barcode goes straight to the
            ' search below.
            If pstr.Length = 6 Then
                '---------------------------------------------------------------------
                'Get item number via ItemNo.
                '---------------------------------------------------------------------
                If mobjItem2.LoadItem(pstr) Then
                    ObjSettings.strDBCnnLog &= ("...LoadItem: " & pstr & "." & vbNewLine)
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = ("Retail: " & mobjItem2.StrRtlPak.Trim)
                    LblQOH.Text = ("QOH: " & mobjItem2.StrSSUQOH.Trim)
                    LblQty.Text = (" ")
                    ' The ordering rules can show prompts; a refusal becomes an exception so the
                    ' catch reports it, and a found item that fails them does not fall through to
                    ' the search.
                    If CanItemBeOrdered(strMessage) Then
                        LoadUnitCBOForOrder(mobjItem2)
                        GetItemDetailsForOrder = True
                    Else
                        Throw New Exception(strMessage)
                    End If
                End If
            End If

            ' Reached when the text was not six characters or the direct load found nothing.
            If Not GetItemDetailsForOrder Then
                ObjSettings.strDBCnnLog &= ("...FindViaCALRODORLogic: " & pstr & "." & vbNewLine)
                mobjItem2.FindViaCALRODORLogic(pstr, "None")

                ' An empty description means the search found nothing at all; the else branch then
                ' shows the blank labels and returns False.
                If mobjItem2.StrItem.Trim.Length > 0 Then

                    ' The search reports a miss through the description text; the user may still
                    ' add the item, and otherwise the lookup fails.
                    If (mobjItem2.StrItem = "Not in File" Or mobjItem2.StrItem = "Item Not in File") Then
                        PlayBeep()

                        'find in Catelog IF user allows, add to order or not
                        If MsgBox("Item not on file, Add anyway?", MsgBoxStyle.YesNo, "CALRODOR Express- Add to Order?") = MsgBoxResult.Yes Then
                            ObjSettings.strDBCnnLog &= ("...Item not on file, Add anyway? Yes." & vbNewLine)
                        Else
                            Throw New Exception("Item not found.")
                        End If
                    End If

                    ' 000000 marks a result with no real item number, so the typed text becomes
                    ' the number; otherwise the box takes the found number.
                    If mobjItem2.StrItemNum = "000000" Then
                        mobjItem2.StrItemNum = pstr
                    Else
                        'item returned
                        txtItemNo.Text = mobjItem2.StrItemNum
                    End If

                    ' Runs in both cases, so in the 000000 case the box ends up with the typed
                    ' text, and for a found item with its real number.
                    txtItemNo.Text = mobjItem2.StrItemNum
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = ("Retail: " & mobjItem2.StrRtlPak.Trim)
                    LblQOH.Text = ("QOH: " & mobjItem2.StrSSUQOH.Trim)
                    LblQty.Text = (" ")

                    ' Applies the same ordering checks and unit loading as the direct path.
                    If CanItemBeOrdered(strMessage) Then
                        LoadUnitCBOForOrder(mobjItem2)
                        GetItemDetailsForOrder = True
                    Else
                        Throw New Exception(strMessage)
                    End If

                Else
                    ObjSettings.strDBCnnLog &= ("...Item: " & mobjItem2.StrItem.Trim & "." & vbNewLine)
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = ("Retail: " & mobjItem2.StrRtlPak.Trim)
                    LblQOH.Text = ("QOH: " & mobjItem2.StrSSUQOH.Trim)
                    LblQty.Text = (" ")
                    GetItemDetailsForOrder = False
                End If

            End If

        Catch ex As Exception
            ' Every failure here, including a user declining a prompt, ends as False with the
            ' message logged and shown at level 0.
            mstrError = ex.Message
            ObjSettings.strDBCnnLog &= ("***: " & mstrError & "." & vbNewLine)
            Me.StrMessage(mstrError, 0)
            GetItemDetailsForOrder = False

        End Try
    End Function

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   CanItemBeOrdered
    ' Description: Make sure item can be ordered.
    ' Modified: 12/5/2008
    '-------------------------------------------------------------------------------------------------'
    Private Function CanItemBeOrdered(ByRef pstrMessage As String) As Boolean

        Try
            'Make sure item can be ordered.
            If (ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteSalesman) Then 'Master

                ' ElseIf means an item flagged both ways triggers only the book exclude question.
                If mobjItem2.StrBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Are you sure you want to order this BOOK EXCLUDE item?"
                    ' Answering No throws; the catch replaces pstrMessage with the exception text,
                    ' so the caller sees the not-added message rather than the question.
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Book Exclude Item") = MsgBoxResult.No Then
                        Throw New Exception("Book exclude item has not been added.")
                    End If

                ElseIf mobjItem2.StrRtlBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Are you sure you want to order this RETAIL BOOK EXCLUDE item?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Retail Book Exclude Item") = MsgBoxResult.No Then
                        Throw New Exception("Retail book exclude item has not been added.")
                    End If
                End If

                ' Checked separately from the exclusion flags, so an item can raise two prompts in
                ' a row.
                If mobjItem2.StrAuthReq = "Y" Then
                    PlayBeep()
                    pstrMessage = "Are you sure you want to order this AUTHORIZED item?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Authorization Required") = MsgBoxResult.No Then
                        Throw New Exception("Authorized item has not been added.")
                    End If
                End If

            Else
                ' Outside salesman mode each flag shows a warning box and then throws, and the
                ' thrown text reaches the caller through pstrMessage.
                If mobjItem2.StrBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Book exclude item can't be ordered."
                    MsgBox(pstrMessage, vbOKOnly + MsgBoxStyle.Exclamation, "Book Exclude Item")
                    Throw New Exception(pstrMessage)
                ElseIf mobjItem2.StrRtlBkExclude = "Y" Then
                    PlayBeep()
                    pstrMessage = "Retail book exclude item can't be ordered."
                    MsgBox(pstrMessage, vbOKOnly + MsgBoxStyle.Exclamation, "Retail Book Exclude Item")
                    Throw New Exception(pstrMessage)
                End If

                If mobjItem2.StrAuthReq = "Y" Then
                    PlayBeep()
                    pstrMessage = "This is an authorized item and can't be ordered."
                    MsgBox(pstrMessage, vbOKOnly + MsgBoxStyle.Exclamation, "Retail Book Exclude Item")
                    Throw New Exception(pstrMessage)
                End If
            End If

            If mobjItem2.StrStatus = "D" Or mobjItem2.StrStatus = "I" Then     'Item is inactive
                ' Val reads the leading number, so a code like 000123 gives 123 and counts as a
                ' substitute, while a blank gives 0 and means there is none.
                If Val(mobjItem2.StrSubItem.Trim) > 0 Then  'Item has substitute
                    PlayBeep()
                    pstrMessage = "This item is inactive, would you like to order it's substitute?"
                    If MsgBox(pstrMessage, MsgBoxStyle.YesNo, "Substitute Item") = MsgBoxResult.No Then
                        Throw New Exception("Substitute item has not been added.")
                    End If
                    ' On Yes the substitute replaces the current item in mobjItem2 and in the item
                    ' box, so the unit loading that follows uses the substitute.
                    mobjItem2.LoadItem(mobjItem2.StrSubItem.Trim)
                    txtItemNo.Text = mobjItem2.StrItemNum
                Else
                    PlayBeep()
                    pstrMessage = "This is an inactive item and can't be ordered."
                    MsgBox(pstrMessage, vbOKOnly + MsgBoxStyle.Exclamation, "Inactive Item")
                    Throw New Exception(pstrMessage)
                End If
            End If

            ' Cleared on success so the caller's message variable holds no leftover question text.
            pstrMessage = ""
            Return True

        Catch ex As Exception
            pstrMessage = ex.Message
            Return False
        End Try

    End Function

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   LoadUnitCBOForOrder
    ' Description: Use matrix info to load units for order with check if units can be ordered.
    ' Modified: 10/20/2016
    '-------------------------------------------------------------------------------------------------'
    Public Function LoadUnitCBOForOrder(ByVal pobjItem As ClsSQLItem) As Boolean

        Try
            ' The list is rebuilt for every item and always starts with 0-SSU, so index 0 exists
            ' whenever the selection below runs.
            cboItemUnit.Items.Clear()
            cboItemUnit.Items.Add("0-SSU")

            ' A unit is offered when its sell flag is Y or 1 and it is not the item's standard
            ' selling unit; for example, with StdSell 2 and units 1 and 2 both flagged, the list
            ' is 0-SSU followed by 1- with the unit 1 name.
            If pobjItem.StrU1SS = "Y" Or pobjItem.StrU1SS = "1" Then
                If Not pobjItem.StrStdSell.Trim = "1" Then
                    cboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                End If
            End If

            If pobjItem.StrU2SS = "Y" Or pobjItem.StrU2SS = "1" Then
                If Not pobjItem.StrStdSell.Trim = "2" Then
                    cboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                End If
            End If

            If pobjItem.StrU3SS = "Y" Or pobjItem.StrU3SS = "1" Then
                If Not pobjItem.StrStdSell.Trim = "3" Then
                    cboItemUnit.Items.Add("3-" & pobjItem.StrUM3)
                End If
            End If

            If pobjItem.StrU4SS = "Y" Or pobjItem.StrU4SS = "1" Then
                If Not pobjItem.StrStdSell.Trim = "4" Then
                    cboItemUnit.Items.Add("4-" & pobjItem.StrUM4)
                End If
            End If

            ' When the form's default unit is Unit 1 the second entry is chosen if it exists; with
            ' only 0-SSU in the list, setting index 1 throws, the empty catch swallows it, and 0
            ' stays selected.
            If cboUnit.SelectedItem = "Unit 1" Then
                cboItemUnit.SelectedIndex = 0
                Try
                    cboItemUnit.SelectedIndex = 1
                Catch
                End Try
            Else
                cboItemUnit.SelectedIndex = 0
            End If

            LoadUnitCBOForOrder = True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            LoadUnitCBOForOrder = False
        End Try
    End Function

#End Region

#Region "        FOR CREDIT ITEM"

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   ValidateItemForCredit
    ' Description: Make business decisions if item can be added to credit order.
    ' Modified: 4/11/2016 - Item number was inaccurate and wouldn't allow opening a guaranteed
    '                return to pick a valid item number to add.
    '-------------------------------------------------------------------------------------------------'
    Public Sub ValidateItemForCredit(ByVal pstr As String)
        Try
            ' Reads the item number from txtItemNo itself; pstr is used only for focus handling.
            If GetItemDetailsForCredit() Then
                FocusOnQtyBox(pstr)
            Else
                FocusOnItemUPCBox(pstr)
            End If

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   GetItemDetailsForCredit
    ' Description: Use txtItemNo.Text to find the item.
    ' Modified: 10/20/2016
    '-------------------------------------------------------------------------------------------------'
    Private Function GetItemDetailsForCredit() As Boolean
        GetItemDetailsForCredit = False

        Try
            If mobjItem2 IsNot Nothing Then
                mobjItem2.Cleanup()
                mobjItem2 = Nothing
            End If

            mobjItem2 = New ClsSQLItem

            ' Same six-character rule as the order path: direct load first, search otherwise.
            If txtItemNo.Text.Trim.Length = 6 Then
                '---------------------------------------------------------------------
                'Get item number via ItemNo.
                '---------------------------------------------------------------------

                If mobjItem2.LoadItem(txtItemNo.Text.Trim) Then
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = ("Retail: " & mobjItem2.StrRtlPak.Trim)
                    ' An item that is not a guaranteed return only triggers a notice; it is still
                    ' accepted and its units are loaded.
                    If mobjItem2.StrGuReturn = "N" Then
                        MsgBox("This item is not a guaranteed return item.")
                    End If
                    LoadUnitCBOForCredit(mobjItem2)
                    GetItemDetailsForCredit = True
                End If
            End If

            If Not GetItemDetailsForCredit Then
                ' The search receives the box text as typed, without the trimming used for the
                ' direct load.
                mobjItem2.FindViaCALRODORLogic(txtItemNo.Text, "None")

                If mobjItem2.StrItem.Trim.Length > 0 Then
                    If (mobjItem2.StrItem = "Not in File" Or mobjItem2.StrItem = "Item Not in File") Then
                        PlayBeep()

                        'find in Catelog IF user allows, add to order or not
                        If MsgBox("Item not on file, Add anyway?", MsgBoxStyle.YesNo, "CALRODOR Express- Add to Order?") = MsgBoxResult.Yes Then
                        Else
                            Throw New Exception("Item not found.")
                        End If
                    End If

                    ' Same 000000 handling as the order path: the typed text becomes the item
                    ' number when the search returned none.
                    If mobjItem2.StrItemNum = "000000" Then
                        mobjItem2.StrItemNum = txtItemNo.Text
                    Else
                        'item returned
                        txtItemNo.Text = mobjItem2.StrItemNum
                    End If

                    txtItemNo.Text = mobjItem2.StrItemNum
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = ("Retail: " & mobjItem2.StrRtlPak.Trim)
                    ' The notice appears only when the selected order is type 1; unlike the order
                    ' path, no CanItemBeOrdered checks run here.
                    If ObjSettings.ObjSelOrder.IntType = 1 And mobjItem2.StrGuReturn = "N" Then    'If credit order
                        MsgBox("This item is not a guaranteed return item.")
                    End If

                    LoadUnitCBOForCredit(mobjItem2)
                    GetItemDetailsForCredit = True
                Else
                    ' Nothing found: the labels show whatever the search left, and the caller
                    ' returns focus to the item box.
                    lblItemDescription.Text = mobjItem2.StrItem.Trim
                    lblRtlPakDesc.Text = ("Retail: " & mobjItem2.StrRtlPak.Trim)
                    GetItemDetailsForCredit = False
                End If

            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 0)
            GetItemDetailsForCredit = False
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   LoadUnitCBOForCredit
    ' Description: Use matrix info to load units for credit with the check to see if unit can be
    '       added to order.
    ' Modified: 4/11/2016
    '-------------------------------------------------------------------------------------------------'
    Public Function LoadUnitCBOForCredit(ByVal pobjItem As ClsSQLItem) As Boolean

        Try
            cboItemUnit.Items.Clear()
            cboItemUnit.Items.Add("0-SSU")

            ' The trimmed standard selling unit text is compared against whole numbers, and the
            ' units offered are those numbered below it; for example 3 gives 0-SSU, then 1- and 2-
            ' with their unit names, while 1 leaves only 0-SSU.
            Select Case pobjItem.StrStdSell.Trim
                Case 1 'Only SSU not needed for pkg = 1.  1-SSU only one unit.
                Case 2 '2-SSU
                    cboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                Case 3 '3-SSU
                    cboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                    cboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                Case 4 '4-SSU
                    cboItemUnit.Items.Add("1-" & pobjItem.StrUM1)
                    cboItemUnit.Items.Add("2-" & pobjItem.StrUM2)
                    cboItemUnit.Items.Add("3-" & pobjItem.StrUM3)
            End Select

            ' Same default selection rule as the order list: index 1 when Unit 1 is chosen and the
            ' list has it, otherwise 0.
            If cboUnit.SelectedItem = "Unit 1" Then
                cboItemUnit.SelectedIndex = 0
                Try
                    cboItemUnit.SelectedIndex = 1
                Catch
                End Try
            Else
                cboItemUnit.SelectedIndex = 0
            End If

            LoadUnitCBOForCredit = True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            LoadUnitCBOForCredit = False
        End Try
    End Function

#End Region

#Region "        FOR ALL OTHER OTHER"

    '-------------------------------------------------------------------------------------------------'
    ' Procedure:   ValidateItemForOther
    ' Description: Make business decisions if item can be added to other order type.
    ' Modified: 4/11/2016 - Item number was inaccurate and wouldn't allow opening a guaranteed
    '                return to pick a valid item number to add.
    '-------------------------------------------------------------------------------------------------'
    Public Sub ValidateItemForOther(ByVal pstr As String)
        Try
            ' The lookup for other order types decides the outcome; success moves on to quantity,
            ' and failure returns to the item box.
            If GetItemDetailsForOther() Then
                FocusOnQtyBox(pstr)
            Else
                FocusOnItemUPCBox(pstr)
            End If

        Catch ex As Exception
            PlayBeep()
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

#End Region

End Class
