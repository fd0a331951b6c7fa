' Handles the order-edit screen's quantity changes, keypad and scanner input, order totals, and
' the save, delete, print and exit actions, plus audio feedback and screen-rotation hooks. The
' line grid dgLines feeds LoadTotalTab, which counts lines and pieces and sets chkExportOrder.
' PerformSave later turns that checkbox into the order status while copying the header controls
' into ObjSettings.ObjSelOrder. Exit and Print both call PerformSave first, and Exit and Delete
' end in PerformClose, which releases the selected customer and order. Errors are kept in
' mstrError and shown through StrMessage or StrMessageBox, while the quantity helpers only return
' False.
Imports PdfSharp
Imports PdfSharp.Pdf
Imports System.IO
Imports PdfSharp.Drawing
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports WinSCP
Imports System.Security.Permissions
Imports System.Xml
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.ComTypes
Imports System.Security.Cryptography
Imports Microsoft.Win32


Partial Public Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region


#Region " UI Events "

    ''' <summary>
    ''' Turns the cboUnit choice into a number from 1 to 4, asks the item for the matching sales
    ''' order unit, and hands item number, quantity and unit to the order lines' ReplaceQty. Any
    ''' failure, including the StrError thrown from a False result, is swallowed and reported only
    ''' as False, so the caller must show its own message.
    ''' </summary>
    Private Function ReplaceQtyOnOrder(ByVal pobjItem As ClsSQLItem, ByVal pintQty As Integer) As Boolean
        Try
            Dim intOrderUnit As Integer = 0
            Dim lngUnit As Integer = 0

            ' SelectedItem is compared with the exact labels. No selection, or any other text,
            ' falls to Case Else and passes unit 0 to DetermineSalesOrderUnit.
            Select Case cboUnit.SelectedItem
                Case "Unit 1"
                    lngUnit = 1
                Case "Unit 2"
                    lngUnit = 2
                Case "Unit 3"
                    lngUnit = 3
                Case "Unit 4"
                    lngUnit = 4
                Case Else
                    lngUnit = 0
            End Select

            intOrderUnit = pobjItem.DetermineSalesOrderUnit(lngUnit)

            '08-29-19 CALRODOR V8 comes with null checks, errorcheck etc so the custom code does not need to be called
            If Not ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pobjItem.StrItemNum, pintQty, intOrderUnit) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same path as ReplaceQtyOnOrder, including the unit mapping and the False-only
    ''' error result. The only difference is that it calls UpdateQty on the order lines.
    ''' </summary>
    Private Function UpdateQtyOnOrder(ByVal pobjItem As ClsSQLItem, ByVal pintQty As Integer) As Boolean
        Try
            Dim intOrderUnit As Integer = 0
            Dim lngUnit As Integer = 0

            Select Case cboUnit.SelectedItem
                Case "Unit 1"
                    lngUnit = 1
                Case "Unit 2"
                    lngUnit = 2
                Case "Unit 3"
                    lngUnit = 3
                Case "Unit 4"
                    lngUnit = 4
                Case Else
                    lngUnit = 0
            End Select

            intOrderUnit = pobjItem.DetermineSalesOrderUnit(lngUnit)

            '08-29-19 CALRODOR V8 comes with null checks, errorcheck etc so the custom code does not need to be called
            If Not ObjSettings.ObjSelOrder.ObjLines.UpdateQty(pobjItem.StrItemNum, pintQty, intOrderUnit) Then Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Btn10Key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn10Key.Click
        Try
            ' Opens the keypad on the item field.
            Load10Key("Item")
        Catch ex As Exception
            StrMessage(ex.Message, POSErrorEnum.ErrorState)
        End Try
    End Sub

    Private Sub Load10Key(ByVal pstrField As String)
        Try
            ' A new keypad dialog is built on each call and held only in this local, not in the
            ' frm10Key field that TxtQty_TextChanged checks.
            Dim f10key As New DiaZALVERIA10Key

            If f10key.frmParent Is Nothing Then f10key.frmParent = Me
            f10key.strField = pstrField
            ' In quantity mode the keypad's item box is prefilled with the trimmed item number
            ' from this form.
            If pstrField = "Qty" Then f10key.txtItem.Text = txtItemNo.Text.Trim

            '6-29-18 for hybrid functionality
            f10key.blnTopLeft = Chk10KeyTL.Checked

            ' ShowDialog is modal, so execution waits here until the keypad closes. The Close and
            ' Dispose calls that follow then release it.
            f10key.ShowDialog()
            f10key.Close()
            f10key.Dispose()
            f10key = Nothing
        Catch ex As Exception
            StrMessage(ex.Message, POSErrorEnum.ErrorState)
        End Try
    End Sub

    '' 04.27.21 TO VALIDATE ITEM / CUSTOMER UPDATE WORKS USING SCANNER
    Public Function UpdateCustBox(pstr As String) As Boolean
        Try
            ' Validates the scanned customer and enables order entry on success or disables it on
            ' failure, then returns the same result. If an exception is thrown, the enabled state
            ' is left as it was and False is returned.
            txtCustNo.Text = pstr
            If ValidateCustomer() Then
                EnableOrder(True)
                Return True
            Else
                EnableOrder(False)
                Return False
            End If
        Catch ex As Exception
            StrMessage(ex.Message, POSErrorEnum.ErrorState)
            Return False
        End Try
    End Function
    '' 04.26.21 ITEM UPDATE TO WORK WITH SCANNER 
    Public Function UpdateItemBox(ByVal pstr As String) As Boolean
        Try
            ' The scanned value replaces the item box text, and the result of ValidateItem2 is
            ' returned unchanged.
            txtItemNo.Text = pstr
            If ValidateItem2() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            StrMessage(ex.Message, POSErrorEnum.ErrorState)
            Return False
        End Try
    End Function
    '' 04.26.21 QTY UPDATE TO WORK WITH SCANNER 
    Public Function UpdateQtyBox(ByVal pstr As String) As Boolean
        Try
            ' The scanned value replaces the quantity box text, and the result of ValidateQty2 is
            ' returned unchanged.
            txtQty.Text = pstr
            If ValidateQty2() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            StrMessage(ex.Message, POSErrorEnum.ErrorState)
            Return False
        End Try
    End Function

    Public Function UpdateUnitBox(ByVal pblnSSU As Boolean) As Boolean
        Try
            ' True selects the first cboItemUnit entry and False the second. If the list is too
            ' short, setting SelectedIndex throws, and the method returns False.
            If pblnSSU Then
                cboItemUnit.SelectedIndex = 0
            Else
                cboItemUnit.SelectedIndex = 1
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub TxtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged

        Try
            ' frm10Key can be Nothing when no keypad is tracked. While a keypad is visible, each
            ' quantity edit switches it to quantity entry and reloads its display.
            If frm10Key Is Nothing Then Exit Sub
            If frm10Key.Visible Then
                frm10Key.blnEnterItem = False
                frm10Key.blnEnterQty = True
                frm10Key.LoadUI()
            End If
        Catch ex As Exception
            'This is being dropped on purpose
        End Try
    End Sub


#End Region

#Region " Totals Tab "
    Public Sub RefreshTotals()
        ' Public entry point that discards LoadTotalTab's success flag.
        LoadTotalTab()
    End Sub

    ''' <summary>
    ''' Counts grid rows as lines, sums Qty as pieces and counts lines without a usable price. From
    ''' those counts it sets the unpriced warning and the export checkbox. It returns False and
    ''' raises a critical message if any cell value fails to convert.
    ''' </summary>
    Private Function LoadTotalTab() As Boolean

        Dim intPieceCnt As Integer = 0
        Dim intCnt As Integer
        Dim sngPriceTotal As Single = 0

        Try
            'Initialize
            Dim intUnpricedLines As Integer = 0
            StrMessage("", POSErrorEnum.ErrorState)
            lblItemCnt.Text = Me.dgLines.RowCount
            lblPieceCnt.Text = "0"
            intPieceCnt = 0

            'Loop through line items
            For intCnt = 0 To Me.dgLines.RowCount - 1
                'Check Qty
                If Not dgLines.Rows(intCnt).Cells("Qty").Value Is System.DBNull.Value Then
                    ' DBNull quantities are skipped, so Qty values 2, DBNull and 5 give a piece
                    ' count of 7. A non-numeric value fails the conversion and ends in the Catch.
                    intPieceCnt = intPieceCnt + dgLines.Rows(intCnt).Cells("Qty").Value
                End If

                'Check Unit Price
                If Not Me.dgLines.Columns.Contains("Price") Then
                    'retail inventory lines are priced at retail and have no Price column
                ElseIf Me.dgLines.Rows(intCnt).Cells("Price").Value Is System.DBNull.Value Then
                    'Add a count for 0 price item
                    intUnpricedLines = intUnpricedLines + 1
                Else
                    ' Val returns 0 for text that does not start with a number, so "abc" and
                    ' "0.00" both count as unpriced. For example, prices 1.5, DBNull and 0 give
                    ' two unpriced lines.
                    If Val(Me.dgLines.Rows(intCnt).Cells("Price").Value) = 0 Then
                        'Add a count for 0 price item
                        intUnpricedLines = intUnpricedLines + 1
                    Else
                        'Total the price for all the line items
                        sngPriceTotal = sngPriceTotal + Me.dgLines.Rows(intCnt).Cells("Price").Value
                    End If
                End If
            Next intCnt

            'Update Tab Text
            lblPieceCnt.Text = intPieceCnt.ToString

            'Show warning if line items don't have price
            If intUnpricedLines > 0 Then
                ' The label shows the count, for example "Lines without pricing: 2".
                lblProblemItems.Text = "Lines without pricing: " & intUnpricedLines
                lblProblemItems.Visible = True
            Else
                lblProblemItems.Text = "Lines without pricing: "
                lblProblemItems.Visible = False
            End If

            'Disable save if counts are 0 via control otherwise enable
            If Val(lblItemCnt.Text) = 0 Then
                ' Export is turned off and locked when there are no lines or the pieces sum to
                ' zero, for example three lines of Qty 0. Otherwise it is re-checked on every
                ' refresh, which replaces any earlier manual uncheck. A negative total such as -2
                ' is not zero, so it still enables export.
                chkExportOrder.Checked = False
                chkExportOrder.Enabled = False
            ElseIf Val(lblPieceCnt.Text) = 0 Then
                chkExportOrder.Checked = False
                chkExportOrder.Enabled = False
            Else
                chkExportOrder.Checked = True
                chkExportOrder.Enabled = True
            End If

            ' The battery check runs on every totals refresh, after the counts are updated.
            CheckBatteryLife()

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, POSErrorEnum.CriticalErrorState)
            Return False
        End Try

    End Function

#End Region

#Region " Order Functions "
    ''' <summary>
    ''' The audio and quantity-entry preferences are saved to settings before the order itself, so
    ''' they persist even if SaveOrder fails. After that it copies the customer, order ID, type,
    ''' route, message, PO and status into the selected order, saves it, and writes the resulting
    ''' order ID back to the form.
    ''' </summary>
    Private Function PerformSave() As Boolean

        Try
            StrMessage("", POSErrorEnum.ErrorState)

            'Save setting to XML
            ObjSettings.BlnAudioFeedback = chkAudio.Checked
            ObjSettings.BlnQtyEntry = chkQtyEntry.Checked
            ObjSettings.SaveSettings()

            ObjSettings.ObjSelOrder.StrCustNum = txtCustNo.Text

            'Update Order Information - Following could be used by CR for Sales or CR for OM

            'Now update the other information if needed
            'Load header information
            ObjSettings.ObjSelOrder.IntOrderID = txtRemoteOrderNo.Text

            'Build route field based on type of order
            Select Case cboOrderType.Text

                ' The cases match the combo text exactly, so a renamed entry falls to Case Else.
                Case "0-Order"
                    ObjSettings.ObjSelOrder.IntType = 0
                    ObjSettings.ObjSelOrder.StrRoute = txtRoute.Text

                Case "1-Credit"
                    ObjSettings.ObjSelOrder.IntType = 1
                    ' The credit route is "CR" plus the first character of the reason, so a reason
                    ' starting with "D" gives "CRD". An empty reason makes Substring throw, and
                    ' the save is aborted.
                    ObjSettings.ObjSelOrder.StrRoute = "CR" & cboDefReason.Text.Substring(0, 1)

                Case "3-Pre-book"
                    ObjSettings.ObjSelOrder.IntType = ENUM_ORDER_TYPE.DO_NEW
                    ' The route and ship date become month and day of month, each padded to two
                    ' digits, then the last two digits of the year. For example, month 3 and day 7
                    ' give "0307" followed by those two year digits. strDay holds DatePart with
                    ' DateInterval.Day, so it is the day of the month.
                    Dim strShipdate As String = dtpShipDate.Value
                    Dim strYear As String = Year(dtpShipDate.Value)
                    Dim strMonth As String = [Month](dtpShipDate.Value)
                    Dim strDay As String = DatePart(DateInterval.Day, dtpShipDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    ' Substring(2, 2) assumes a four-digit year. The string first assigned to
                    ' strShipdate is replaced here, so only the six-character form is used.
                    strShipdate = strMonth.PadLeft(2, "0") & strDay.PadLeft(2, "0") & strYear.Substring(2, 2)
                    ' For pre-book orders the same six-character value becomes both route and ship
                    ' date, so txtRoute is ignored.
                    ObjSettings.ObjSelOrder.StrRoute = strShipdate
                    ObjSettings.ObjSelOrder.StrShipDate = strShipdate

                Case "2-Labels"
                    ObjSettings.ObjSelOrder.IntType = EnumOrderType.DE
                    ObjSettings.ObjSelOrder.StrRoute = txtRoute.Text

                Case "4-Retail Inventory"
                    'Retail'
                    ObjSettings.ObjSelOrder.IntType = EnumOrderType.DI
                    ObjSettings.ObjSelOrder.StrRoute = txtRoute.Text

                Case "5-Template"
                    ' Template orders are stored with the same type, 0, as plain orders.
                    ObjSettings.ObjSelOrder.IntType = 0
                    ObjSettings.ObjSelOrder.StrRoute = txtRoute.Text

                Case Else
                    ' Any other combo text, including empty, stores type 5 with the typed route.
                    ObjSettings.ObjSelOrder.IntType = 5
                    ObjSettings.ObjSelOrder.StrRoute = txtRoute.Text

            End Select

            ObjSettings.ObjSelOrder.StrMessage = txtMessage.Text
            ObjSettings.ObjSelOrder.StrPONum = txtPO.Text
            ' The status follows the export checkbox, which LoadTotalTab sets from the line and
            ' piece counts.
            If chkExportOrder.Checked Then
                ObjSettings.ObjSelOrder.IntStatus = 1
            Else
                ObjSettings.ObjSelOrder.IntStatus = 0
            End If

            'Save Order
            If Not ObjSettings.ObjSelOrder.SaveOrder() Then Throw New Exception(ObjSettings.ObjSelOrder.StrError)

            StrMessage("Order saved.", POSErrorEnum.ErrorState)

            ' The ID assigned by SaveOrder is written back, so a later save reads it from
            ' txtRemoteOrderNo and targets the same order.
            txtRemoteOrderNo.Text = ObjSettings.ObjSelOrder.IntOrderID

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, POSErrorEnum.CriticalErrorState)
            Return False
        End Try

    End Function

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            StrMessage("", POSErrorEnum.ErrorState)

            ' The save result is not checked, so the form closes even when the save fails. In that
            ' case the failure text is left in the status line.
            PerformSave()

            'Close form
            Call PerformClose()


        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, POSErrorEnum.ErrorState)
        End Try
    End Sub

    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            'Multiple checks to delete order, only asked when the order has a customer
            If txtCustNo.Text.Trim <> "" Then
                PlayBeep()
                If Not MsgBox("Are you sure you want to delete this order?  Click OK to delete the order, cancel to return to the order.", MsgBoxStyle.OkCancel, gstrAppName & " - Delete Order?") = vbOK Then Exit Sub

                PlayBeep()
                If Not MsgBox("DELETE IS PERMANENT!  ARE YOU SURE YOU WANT TO DELETE THIS ORDER?", MsgBoxStyle.OkCancel, gstrAppName & " - Delete Order?") = vbOK Then Exit Sub

                PlayBeep()
                If Not MsgBox("LAST CHANCE! CLICK OK TO PERMANENTLY DELETE THIS ORDER FROM THE DEVICE.", MsgBoxStyle.OkCancel, gstrAppName & " - Delete Order?") = vbOK Then Exit Sub
            End If

            'DELETE ORDER
            ObjSettings.ObjSelOrder.DeleteOrder()

            'Close form
            Call PerformClose()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, POSErrorEnum.CriticalErrorState)
        End Try
    End Sub

    Private Sub PerformClose()
        Try
            'Cleanup
            If Not ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then ObjSettings.ObjCustomers.ObjSelCustomer = Nothing
            ' Only Cleanup is called here; ObjSelOrder itself stays assigned.
            If Not ObjSettings.ObjSelOrder Is Nothing Then ObjSettings.ObjSelOrder.Cleanup()

            'Close form
            ' Mono's Close validates every box, not only the one focus leaves: the route box would
            ' write its text over the credit or pre-book route the save has just built.
            txtRoute.CausesValidation = False
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, POSErrorEnum.CriticalErrorState)
        End Try

    End Sub

    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click

        Try
            'Update my order
            PerformSave()

            'Load my current order
            LoadPreviousOrder()


            'cycle this
            If System.IO.File.Exists(ObjSettings.StrPDFOrder) = True Then
                ' Any earlier PDF is removed so every print builds a new one. If the delete
                ' succeeds, the Exists test below is false and the Else branch runs. A locked file
                ' makes Delete throw, which ends in the Catch.
                File.Delete(ObjSettings.StrPDFOrder)
            End If

            If System.IO.File.Exists(ObjSettings.StrPDFOrder) = True Then
                Process.Start(ObjSettings.StrPDFOrder)

            Else
                'Create the file
                Dim objPDF As ClsPDFSOReceipt = New ClsPDFSOReceipt

                ' Index 0 is letter, 1 is 4-inch, 2 is 3-inch and 3 is 2-inch. Any other index,
                ' including -1 for no selection, falls back to letter.
                Select Case cboPrintFormat.SelectedIndex
                    Case 0
                        If Not objPDF.CreateLetterPDF(ObjSettings.StrPDFOrder, dgLines) Then Throw New Exception("Could not create file.")
                    Case 1
                        If Not objPDF.Create4InchPDF(ObjSettings.StrPDFOrder, dgLines) Then Throw New Exception("Could not create file.")
                    Case 2
                        If Not objPDF.Create3InchPDF(ObjSettings.StrPDFOrder, dgLines) Then Throw New Exception("Could not create file.")
                    Case 3
                        If Not objPDF.Create2InchPDF(ObjSettings.StrPDFOrder, dgLines) Then Throw New Exception("Could not create file.")
                    Case Else
                        If Not objPDF.CreateLetterPDF(ObjSettings.StrPDFOrder, dgLines) Then Throw New Exception("Could not create file.")
                End Select

                'Open file in Acrobat reader
                If System.IO.File.Exists(ObjSettings.StrPDFOrder) = True Then
                    ' Process.Start opens the PDF in whatever application the shell associates
                    ' with it.
                    Process.Start(ObjSettings.StrPDFOrder)
                End If

                objPDF = Nothing


                ' Any text left in mstrMessage is shown after the PDF opens.
                If mstrMessage.Length > 0 Then MsgBox(mstrMessage)
            End If

        Catch ex As Exception
            mstrError = ex.Message
            ' Errors appear in an OK/Cancel box whose answer is ignored.
            MsgBox(mstrError, MsgBoxStyle.OkCancel, Nothing)
        End Try

    End Sub

    Private Sub BtnLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabels.Click
        Try

            Dim f As New FrmDEPPrintLabels
            ' The labels form is created and started through Dialog_Load, and it is not disposed
            ' here.
            f.Dialog_Load()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, POSErrorEnum.CriticalErrorState)
        End Try
    End Sub

#End Region

#Region " Tablet Functions "
    Private Sub CboAudioMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboAudioMode.SelectedIndexChanged
        Try
            ' The audio mode index is stored in user settings, falling back to 0 if the assignment
            ' throws. Save runs in either case.
            My.Settings.AudioMode = CboAudioMode.SelectedIndex
        Catch
            My.Settings.AudioMode = 0
        End Try
        My.Settings.Save()
    End Sub

    Public Sub PlayBeep()
        Try
            Beep()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub PlaySound(pstrSound As String)
        Try

            Dim intMode As Short

            ' The audio mode index is passed to Audio.Play as AudioPlayMode: 0 waits for the sound
            ' to finish, 1 plays in the background, and 2 loops. With no selection (-1) it is
            ' clamped to 0.
            intMode = CboAudioMode.SelectedIndex
            If intMode < 0 Then intMode = 0
            If chkAudio.Checked Then
                ' LTrim strips only leading spaces before matching. The strings "1" to "10" play
                ' spoken numbers, "Click" plays a key click and "Enter" plays the good-scan sound.
                Select Case LTrim(pstrSound)
                    ''07.01.21 CASE FOR QTY UPDATED
                    Case "QtyUpdated"
                        My.Computer.Audio.Play(My.Resources.QtyUpdated, intMode)
                    Case "1"
                        My.Computer.Audio.Play(My.Resources.One, intMode)
                    Case "2"
                        My.Computer.Audio.Play(My.Resources.Two, intMode)
                    Case "3"
                        My.Computer.Audio.Play(My.Resources.Three, intMode)
                    Case "4"
                        My.Computer.Audio.Play(My.Resources.Four, intMode)
                    Case "5"
                        My.Computer.Audio.Play(My.Resources.Five, intMode)
                    Case "6"
                        My.Computer.Audio.Play(My.Resources.Six, intMode)
                    Case "7"
                        My.Computer.Audio.Play(My.Resources.Seven, intMode)
                    Case "8"
                        My.Computer.Audio.Play(My.Resources.Eight, intMode)
                    Case "9"
                        My.Computer.Audio.Play(My.Resources.Nine, intMode)
                    Case "10"
                        My.Computer.Audio.Play(My.Resources.Ten, intMode)
                    Case "Click"
                        My.Computer.Audio.Play(My.Resources.KeyClick, intMode)
                    Case "Enter"
                        My.Computer.Audio.Play(My.Resources.GoodScan, intMode)
                    Case Else
                        ''07.01.21 THIS LOGIC CHECKS VALUE OF PSTRSOUND: IF NOT 0 PLAYS UPDATE 
                        ''FROM SERVICE, IF 0 PLAYS BEEP IN ANY OTHER CASE.
                        If Val(pstrSound) = 0 Then
                            My.Computer.Audio.Play(My.Resources.Beep1, intMode)
                        Else
                            My.Computer.Audio.Play(My.Resources.QtyUpdated, intMode)
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InitTabletEvents()

        Try

            StrMessage("Initializing Tablet Functions...", POSErrorEnum.ErrorState)

            'Init Rotate Screen Event
            If ObjSettings.BlnScreenRotate Then
                StrMessage("screen rotation enabled...", POSErrorEnum.ErrorState)
                AddHandler SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
            End If

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, POSErrorEnum.CriticalErrorState)
        End Try


    End Sub

    ''Screen Rotation
    Private Sub DetectScreenRotation(ByVal sender As Object, ByVal e As EventArgs)

        ' Runs on each display settings change, shows the orientation reported by gobjSettings in
        ' the status line, and sends any error to a message box.
        Try

            'Determine Orientation
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation(), POSErrorEnum.ErrorState)

            ' This function Returns a System.Drawing.Rectangle containing the size of this System.Windows.Forms.Screen.
            Screen.GetBounds(Screen.PrimaryScreen.Bounds)


        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, POSErrorEnum.CriticalErrorState)
        End Try

    End Sub


#End Region


End Class
