' Turns device barcode scans into order lines, lets the user find items through a search dialog,
' keypad or typed number, and saves, sends, templates, deletes or closes the order being edited.
' Scans flow from mclsBarCodes through ProcessScanCodes, which records each item scan with
' ClsSQLScanner and adds or adjusts a line on ObjSettings.ObjSelOrder.ObjLines; FindScannedItems
' instead reloads scans stored earlier and passes them to AddScansToOrders. Every method works on
' the shared ObjSettings.ObjSelOrder and reports failures through mstrError, StrMessage or message
' boxes. PerformSave copies the form fields into that order and must succeed before a send or
' template save goes ahead, and PerformClose clears the selected customer and cleans up the order
' before closing the form.
Option Explicit On

Imports NorleNo.modDEPGlobals


Partial Public Class FrmZALVERIAOrderEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the scanned barcodes in order and picks a row type from the first character: "Q"
    ''' carries a quantity for the last item scanned, "U" only adds a note to the skipped text, and
    ''' anything else starts a new item. Skipped rows are collected into one warning. The result is
    ''' True even when rows were skipped, and False only when an exception escapes, with its message
    ''' in mstrError.
    ''' </summary>
    Private Function ProcessScanCodes() As Boolean

        Try

            Dim strScanCode As String = ""
            Dim strSymbol As String = ""
            Dim strSkiped As String = ""
            Dim objScanItem As ClsSQLItem = Nothing
            Dim objScanner As New ClsSQLScanner
            Dim intQty As Integer = 0
            Dim blnReplaceQty As Boolean = True

            ' Stored scans for this order are removed first, so the scanner table reflects only
            ' the current barcode list; lines already on ObjLines are not touched by this call.
            objScanner.DeleteScansForOrder(ObjSettings.ObjSelOrder.IntOrderID)

            ' The barcode collection is indexed from 1, and i is also passed to AddScanWithItem as
            ' the scan's sequence number.
            For i = 1 To mclsBarCodes.barCodes.Count

                strScanCode = mclsBarCodes.barCodes.Item(i).barcode
                strSymbol = mclsBarCodes.barCodes.Item(i).readableSymbology

                ' An empty barcode makes Substring(0, 1) throw, which ends the loop through the
                ' Catch and returns False after the old scans have already been deleted.
                If strScanCode.Substring(0, 1) = "Q" Then
                    ' A quantity row before any item row has no item to apply to, so it is only
                    ' recorded in the skipped text.
                    If objScanItem Is Nothing Then
                        strSkiped += mclsBarCodes.barCodes.Item(i).barcode & "  " & mclsBarCodes.barCodes.Item(i).readableSymbology & "  SKIPPED no item has been scanned "
                    Else
                        'this row contains item qty
                        intQty = CInt(Val(strScanCode.Substring(1, strScanCode.Length - 1)))
                        ' The first quantity row after an item replaces the line's quantity, and
                        ' each later "Q" row before the next item goes through UpdateQtyOnOrder.
                        ' Example: item, Q5, Q3 gives ReplaceQty with 5, then UpdateQty with 3.
                        ' Val reads leading digits, so "Q12A" gives 12 and a bare "Q" gives 0.
                        If blnReplaceQty = True Then
                            If ReplaceQtyOnOrder(objScanItem, intQty) = False Then
                                strSkiped &= "Didn't replace Qty: " & strScanCode & vbNewLine
                            End If
                            ' The flag is cleared even when the replace fails, so a later "Q" row
                            ' for the same item still goes to UpdateQtyOnOrder.
                            blnReplaceQty = False

                        Else
                            If UpdateQtyOnOrder(objScanItem, intQty) = False Then
                                strSkiped &= "Didn't update Qty: " & strScanCode & vbNewLine
                            End If
                        End If
                    End If

                ElseIf strScanCode.Substring(0, 1) = "U" Then
                    'this row contains item unit
                    strSkiped += mclsBarCodes.barCodes.Item(i).barcode & "  " & mclsBarCodes.barCodes.Item(i).readableSymbology & "  Unit Changed for " & objScanItem?.StrItemNum & "  " & objScanItem?.StrItem

                Else
                    'add and look for next match

                    'locate item via logic
                    objScanItem = New ClsSQLItem
                    ' The new item is filled from the code and symbology, and its StrItemNum is
                    ' then used for both the scanner row and the order line.
                    objScanItem.FindViaCALRODORLogic(strScanCode, strSymbol)

                    ' A failed scanner insert is reported, but the item is still offered to the
                    ' order below, so one barcode can produce two messages.
                    If objScanner.AddScanWithItem(i, strScanCode, strSymbol, objScanItem.StrItemNum) = False Then
                        'not added to the scanner
                        strSkiped &= "Invalid UPC: " & strScanCode & vbNewLine
                    End If

                    ' Each item row adds a quantity of 1; a following "Q" row then replaces that
                    ' quantity.
                    If AddScanToOrder(objScanItem) = False Then
                        'not added to the orderline
                        strSkiped &= "Didn't Add: " & strScanCode & vbNewLine
                    End If

                    ' Resetting here makes the first quantity row after each item a replace rather
                    ' than an update.
                    blnReplaceQty = True

                End If

            Next

            ' Quantity, unit and lookup messages all appear in this one box under the same
            ' caption.
            If strSkiped.Trim.Length > 0 Then
                MsgBox(strSkiped, MsgBoxStyle.Exclamation, "Some Items NOT Added")
            End If


            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Loads the scans ClsSQLScanner stored earlier for the selected order, shows its invalid-item
    ''' text as a warning, then returns AddScansToOrders' result. A FindItems failure is rethrown
    ''' with the scanner's StrError, so it lands in mstrError and the result is False. Invalid items
    ''' alone do not stop the add.
    ''' </summary>
    Private Function FindScannedItems() As Boolean

        Try

            'Returns scans that were saved previously from the device order
            Dim objScanner As New ClsSQLScanner

            If objScanner.FindItems(ObjSettings.ObjSelOrder.IntOrderID) = False Then
                Throw New Exception(objScanner.StrError)
            End If

            If objScanner.StrInvalidItems.Trim.Length > 0 Then
                MsgBox(objScanner.StrInvalidItems, MsgBoxStyle.Exclamation, "Some Items NOT Added")
            End If

            Return AddScansToOrders()

        Catch ex As Exception
            mstrError = ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Asks ClsSQLScanner to move the stored scans onto the order named by IntOrderID and IntType,
    ''' passing a unit of 0. On failure the scanner's StrError becomes mstrError.
    ''' </summary>
    Private Function AddScansToOrders() As Boolean

        Try
            Dim objScanner As New ClsSQLScanner
            Dim intUnit As Integer = 0

            If objScanner.AddToOrder(ObjSettings.ObjSelOrder.IntOrderID, ObjSettings.ObjSelOrder.IntType, intUnit) = False Then
                Throw New Exception(objScanner.StrError)
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Adds one unit of the item as an order line, in the unit DetermineSalesOrderUnit picks from a
    ''' previous unit of 0. A failure returns False without setting mstrError; the ObjLines.StrError
    ''' thrown here is dropped by the Catch, and the caller records its own message instead.
    ''' </summary>
    Private Function AddScanToOrder(ByVal pobjItem As ClsSQLItem) As Boolean

        Try
            Dim intUnit As Integer = 0
            Dim intUnitPrev As Integer = 0

            'check unit
            intUnitPrev = 0
            intUnit = pobjItem.DetermineSalesOrderUnit(intUnitPrev)

            If ObjSettings.ObjSelOrder.ObjLines.AddItem(pobjItem, 1, CStr(intUnit)) = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Uses the same unit lookup as AddScanToOrder, then calls ReplaceQty on the line for the
    ''' item's StrItemNum with pintQty. Lines are addressed by item number, not by scan position.
    ''' </summary>
    Private Function ReplaceQtyOnOrder(ByVal pobjItem As ClsSQLItem, ByVal pintQty As Integer) As Boolean

        Try
            Dim intUnit As Integer = 0
            Dim intUnitPrev As Integer = 0

            'check unit
            intUnit = pobjItem.DetermineSalesOrderUnit(intUnitPrev)

            If ObjSettings.ObjSelOrder.ObjLines.ReplaceQty(pobjItem.StrItemNum, pintQty, CStr(intUnit)) = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Mirrors ReplaceQtyOnOrder but calls ObjLines.UpdateQty. How the new quantity combines with
    ''' the existing one is decided inside UpdateQty.
    ''' </summary>
    Private Function UpdateQtyOnOrder(ByVal pobjItem As ClsSQLItem, ByVal pintQty As Integer) As Boolean

        Try
            Dim intUnit As Integer = 0
            Dim intUnitPrev As Integer = 0

            'check unit
            intUnit = pobjItem.DetermineSalesOrderUnit(intUnitPrev)

            If ObjSettings.ObjSelOrder.ObjLines.UpdateQty(pobjItem.StrItemNum, pintQty, CStr(intUnit)) = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.ObjLines.StrError)
            End If

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Opens the item search with empty criteria. The wait cursor is reset to the arrow on both the
    ''' normal and the exception path.
    ''' </summary>
    Private Sub BtnItemSearch_Click(sender As System.Object, e As System.EventArgs) Handles BtnItemSearch.Click
        Try

            StrMessage("")
            BtnItemSearch.Cursor = Cursors.WaitCursor

            PerformSearch("")

            BtnItemSearch.Cursor = Cursors.Arrow
            StrMessage("")

        Catch ex As Exception
            BtnItemSearch.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessage(mstrError, 1)

        End Try
    End Sub

    ''' <summary>
    ''' Reuses DiaItemSearch if one exists, otherwise creates it, then shows it modally. Afterwards
    ''' it is closed, disposed and set to Nothing, so each search ends with no dialog held. Any
    ''' exception is swallowed without a message.
    ''' </summary>
    Private Sub PerformSearch(ByVal pstrCritera As String)

        Try

            If DiaItemSearch Is Nothing Then
                DiaItemSearch = New FrmDEPItemSearch2
            End If

            If DiaItemSearch.frmParent Is Nothing Then
                DiaItemSearch.frmParent2 = Me
            End If
            DiaItemSearch.strData = pstrCritera
            DiaItemSearch.ShowDialog()
            DiaItemSearch.Close()
            DiaItemSearch.Dispose()
            DiaItemSearch = Nothing

            ' Math.Max keeps the selection length at 0 or more when the box is empty.
            TxtEnteredData.Select(0, Math.Max(0, TxtEnteredData.Text.Length - 1))
            TxtEnteredData.Focus()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Filters typed characters. Enter is swallowed, digits are accepted until the trimmed text is
    ''' longer than 15, Backspace passes through, and anything else is rejected with a message. The
    ''' check uses the text before the new key is added: at 15 characters a 16th digit is still
    ''' accepted, and at 16 the 17th is blocked.
    ''' </summary>
    Private Sub TxtItemNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtItemNum.KeyPress
        Try

            Dim strField As String = TxtItemNum.Text.Trim
            Dim strFieldName As String = "Item/UPC Number"
            Dim intMaxLength As Integer = 15

            intMaxLength = 15

            Select Case e.KeyChar
                ' Marking Enter as handled stops the keypress only. The lookup for Enter runs in
                ' TxtItemNum_KeyDown, which fires before KeyPress.
                Case = ControlChars.Cr
                    e.Handled = True
                Case "0"c To "9"c
                    If strField.Length > intMaxLength Then
                        PlayBeep()
                        e.Handled = True
                        StrMessage(strFieldName & " cannot be greater than " & intMaxLength.ToString & " numbers.")

                    End If
                Case = ControlChars.Back
                Case Else
                    e.Handled = True
                    StrMessage("Not a valid number (" & (e.KeyChar) & ")")

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)

        End Try

    End Sub

    ''' <summary>
    ''' Enter looks up the current text in the grid. Any other key only stores its numeric key code
    ''' in mstrError and changes nothing else.
    ''' </summary>
    Private Sub TxtItemNum_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtItemNum.KeyDown
        Try

            Dim strSearch As String = TxtItemNum.Text

            Select Case e.KeyCode
                Case = Keys.Enter
                    '1/18/18  allw Enter key to lookup item number
                    HighLightItemInGrid(strSearch)

                Case Else
                    '3/20/18  allow scanner to send keyboard strokes
                    mstrError = CInt(e.KeyCode).ToString
            End Select

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Selects and scrolls to each grid row whose "Item" cell equals the searched item. mobjItem2
    ''' is cleaned up and replaced on every call. Errors go to StrMessageBox rather than StrMessage.
    ''' </summary>
    Private Sub HighLightItemInGrid(ByVal pstrItemNum As String)

        Try
            If Not mobjItem2 Is Nothing Then
                mobjItem2.Cleanup()
                mobjItem2 = Nothing
            End If

            mobjItem2 = New ClsSQLItem
            If pstrItemNum.Trim.Length > 6 Then
                ' Trimmed text of 7 or more characters is treated as a scan code and resolved
                ' through FindViaCALRODORLogic, keeping the part before the first "-". Example: a
                ' result of "12345-2" matches rows whose Item is "12345".
                Dim strItem As String = mobjItem2.FindViaCALRODORLogic(pstrItemNum, "None").Split(CChar("-"))(0)

                For i As Short = 0 To CShort(DgLines.Rows.Count - 1)
                    'From the User menu the item sends the item number
                    If DgLines.Rows(i).Cells("Item").Value = strItem Then
                        DgLines.Rows(i).Selected = True
                        ' Each match scrolls the grid, so when several rows match, the last one is
                        ' left at the top.
                        DgLines.FirstDisplayedScrollingRowIndex = i
                    End If
                Next

            Else
                'Exact item# was selected
                For i As Short = 0 To CShort(DgLines.Rows.Count - 1)
                    'From the User menu the item sends the item number
                    If DgLines.Rows(i).Cells("Item").Value = pstrItemNum Then
                        DgLines.Rows(i).Selected = True
                        DgLines.FirstDisplayedScrollingRowIndex = i
                    End If
                Next
            End If

            ' Selecting all the text lets the next scan or typed number overwrite it.
            TxtItemNum.SelectAll()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try

    End Sub

    ''' <summary>
    ''' Item details are reset before the keypad opens for the "Item" field.
    ''' </summary>
    Private Sub Btn10Key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn10Key.Click
        Try

            ResetItemDetails()
            Load10Key("Item")

        Catch ex As Exception
            StrMessage(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Opens a new large keypad dialog modally and passes it the field name. "Cust" places it
    ''' top-left, and any other field starts it with the trimmed entered-data text. TxtItemNum is
    ''' emptied before the dialog opens.
    ''' </summary>
    Private Sub Load10Key(ByVal pstrField As String)

        Try
            TxtItemNum.Text = ""

            Dim DiaZALVERIA10KeyLg As New DiaZALVERIA10KeyLg
            If DiaZALVERIA10KeyLg.frmParent Is Nothing Then
                DiaZALVERIA10KeyLg.frmParent = Me
            End If

            DiaZALVERIA10KeyLg.strField = pstrField
            Select Case pstrField
                Case "Cust"
                    DiaZALVERIA10KeyLg.blnTopLeft = True
                Case Else
                    DiaZALVERIA10KeyLg.blnTopLeft = False
                    DiaZALVERIA10KeyLg.TxtItem.Text = TxtEnteredData.Text.Trim
            End Select

            DiaZALVERIA10KeyLg.ShowDialog()

            DiaZALVERIA10KeyLg.Close()
            DiaZALVERIA10KeyLg = Nothing

            TxtEnteredData.Select(0, Math.Max(0, Me.TxtEnteredData.Text.Length - 1))
            TxtEnteredData.Focus()

        Catch ex As Exception
            StrMessage(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Puts the value in the customer box. The order controls are enabled only when
    ''' ValidateCustomer accepts it; otherwise they are disabled and the result is False.
    ''' </summary>
    Public Function UpdateCustBox(ByVal pstr As String) As Boolean

        Try
            TxtCustNo.Text = pstr
            If ValidateCustomer() Then
                EnableOrder(True)
                Return True
            Else
                EnableOrder(False)
                Return False
            End If

        Catch ex As Exception
            StrMessage(ex.Message)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Puts the value in the entered-data box and returns ProcessEnteredData's result for it, with
    ''' 0 as the second argument.
    ''' </summary>
    Public Function UpdateItemBox(ByVal pstr As String) As Boolean

        Try
            TxtEnteredData.Text = pstr
            Return ProcessEnteredData(pstr, 0)

        Catch ex As Exception
            StrMessage(ex.Message)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Selects index 0 when pblnSSU is True and 1 otherwise. If the combo has fewer items than the
    ''' chosen index needs, the setter throws and False is returned.
    ''' </summary>
    Public Function UpdateUnitBox(ByVal pblnSSU As Boolean) As Boolean

        Try
            If pblnSSU = True Then
                CboItemUnit.SelectedIndex = 0
            Else
                CboItemUnit.SelectedIndex = 1
            End If
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Steps run in a fixed order: save, version check, account activation, empty-order check,
    ''' confirmation, send, then advance StrRCVCode. A failed save, whose error PerformSave shows,
    ''' ends the send. An exception in the version check is only stored in mstrError, and the send
    ''' still goes on to activation.
    ''' </summary>
    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        '9/3/13  make new calrodor x device to wait 60 days to expire, noting 2.14.x will build until 2.15.x is available
        Try

            Try
                ' A failed save leaves the form open, and no further send step runs.
                If PerformSave() = False Then Exit Sub
                '9/23/13 ckean up expire logc
                If DateAdd(DateInterval.Day, 60, DateToExpire) < Today() Then
                    'OLD Calrodor express

                    If ObjSettings.ObjHostServer.TestDeviceCnnForSend() = True Then
                    Else
                        ' Example: if DateToExpire is 61 days before today, adding 60 gives
                        ' yesterday, which is before Today, so this branch runs. A failed
                        ' connection test here blocks the send and disables the Send button.
                        StrMessage("An update is required. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)
                        BtnSend.Enabled = False
                        Exit Sub
                    End If

                ElseIf DateToExpire < Today() Then
                    If ObjSettings.ObjHostServer.TestDeviceCnnForSend() = True Then
                    Else
                        ' In this branch the date is past DateToExpire but no more than 60 days
                        ' past it. A failed test only warns, and the send continues.
                        StrMessage("It's recommended that you update your version. Update your version from the Host Connection screen or contact your host for more details on updating. ", 1)
                        BtnSend.Enabled = True
                    End If

                Else
                    'Newer CALRODOR X version not expired
                    BtnSend.Enabled = True
                End If

            Catch ex As Exception
                mstrError = ex.Message
            End Try

            ' A failed activation gets one retry if the user picks Retry. Cancel, or a second
            ' failure, ends the send with the order already saved.
            If ObjSettings.ObjHostServer.ActivateAccount() = False Then
                'Is account active
                If MsgBox("There is a problem with this connection. Verify you have an active internet connection and click Retry to try again. ", MsgBoxStyle.RetryCancel, "Verify Internet Connection") = MsgBoxResult.Retry Then
                    If ObjSettings.ObjHostServer.ActivateAccount() = False Then
                        MsgBox("Verify you have an active account and contact your host for activation support. ", MsgBoxStyle.Information, "Verify Active Account")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

            End If

            ' This check runs after the save and activation, so an empty order is still saved. The
            ' exception is shown by the outer Catch as a message box.
            If ObjSettings.ObjSelOrder.ObjLines.IntCount = 0 Then
                Throw New Exception("You can't send an empty order.")
            End If

            If MsgBox("Are you sure you want to send this order?  No changes can be made after sending. Click OK to send the order, cancel to return to the order.", MsgBoxStyle.OkCancel, gstrAppName & " - Send Order?") = MsgBoxResult.Ok Then
                If ObjSettings.ObjSelOrder.SendCurrentOrder() = False Then
                    Throw New Exception("Could not send order.")
                End If


                ' StrRCVCode advances only after the user confirms and SendCurrentOrder succeeds.
                ' SaveModeSettings stores the new value before the form closes.
                ObjSettings.StrRCVCode += 1
                ObjSettings.SaveModeSettings()
                PerformClose()
            End If

        Catch ex As Exception
            mstrError = ex.Message
            MsgBox(mstrError)

        End Try

    End Sub

    ''' <summary>
    ''' Saves first, and only on success stores the order as a template. A failed PerformSave has
    ''' already shown its own message, so nothing more is shown here.
    ''' </summary>
    Private Sub BtnSaveAsTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaveAsTemplate.Click

        Try

            If PerformSave() = True Then
                If ObjSettings.ObjSelOrder.SaveOrderAsTemplate() = False Then
                    Throw New Exception(ObjSettings.ObjSelOrder.StrError)
                End If

                StrMessage("Order Template saved.")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the form state into ObjSettings.ObjSelOrder and saves it. The audio setting is saved
    ''' first, so it persists even if the order save fails. After a successful save the order number
    ''' box is refreshed from IntOrderID.
    ''' </summary>
    Private Function PerformSave() As Boolean

        Try

            StrMessage("")
            ObjSettings.BlnAudioFeedback = ChkAudio.Checked
            ObjSettings.SaveSettings()

            '7/3/18   enable saving customer from this screen
            ObjSettings.ObjSelOrder.StrCustNum = TxtCustNo.Text

            If TxtRemoteOrderNo.Text.Trim.Length > 0 Then
                ' The remote order number is used only when it is not blank. CInt throws on text
                ' that is not numeric, which is reported and returns False before anything is
                ' saved.
                ObjSettings.ObjSelOrder.IntOrderID = CInt(TxtRemoteOrderNo.Text)
            End If

            '7/10/18  always reset the route code (CR)
            Select Case CboOrderType.Text
                ' Only these five texts set a type; any other text leaves IntType unchanged. Only
                ' "1-Credit" sets StrRoute, to "CR", and the other types leave the route as it
                ' was.
                Case "0-Order"
                    ObjSettings.ObjSelOrder.IntType = 0
                Case "1-Credit"
                    ObjSettings.ObjSelOrder.IntType = 1
                    ObjSettings.ObjSelOrder.StrRoute = "CR"
                Case "3-Pre-book"
                    ObjSettings.ObjSelOrder.IntType = ENUM_ORDER_TYPE.DO_NEW
                Case "2-Labels"
                    ObjSettings.ObjSelOrder.IntType = EnumOrderType.DE
                Case "4-Retail Inventory"
                    ObjSettings.ObjSelOrder.IntType = EnumOrderType.DI
            End Select

            ' A checked export box saves the order with status 1, and an unchecked one with status
            ' 0.
            If ChkExportOrder.Checked = True Then
                ObjSettings.ObjSelOrder.IntStatus = 1
            Else
                ObjSettings.ObjSelOrder.IntStatus = 0
            End If

            If ObjSettings.ObjSelOrder.SaveOrder() = False Then
                Throw New Exception(ObjSettings.ObjSelOrder.StrError)
            End If

            StrMessage("Order saved.")
            TxtRemoteOrderNo.Text = ObjSettings.ObjSelOrder.IntOrderID.ToString

            Return True

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
            Return False

        End Try


    End Function

    ''' <summary>
    ''' Saves and then closes, whether or not the save succeeded. A failed save's message is shown
    ''' by PerformSave before the form closes.
    ''' </summary>
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click

        Try

            StrMessage("")

            PerformSave()

            PerformClose()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError)

        End Try

    End Sub

    ''' <summary>
    ''' When a customer number is present, the delete needs three OK confirmations, and any Cancel
    ''' returns with nothing deleted. With a blank customer box, the order is deleted without any
    ''' prompt.
    ''' </summary>
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click

        Try

            If Not TxtCustNo.Text.Trim = "" Then
                PlayBeep()
                If MsgBox("Are you sure you want to delete this order?  Click OK to delete the order, cancel to return to the order.", MsgBoxStyle.OkCancel, gstrAppName & " - Delete Order?") <> MsgBoxResult.Ok Then
                    Exit Sub
                End If

                PlayBeep()
                If MsgBox("DELETE IS PERMANENT!  ARE YOU SURE YOU WANT TO DELETE THIS ORDER?", MsgBoxStyle.OkCancel, gstrAppName & " - Delete Order?") <> MsgBoxResult.Ok Then
                    Exit Sub
                End If

                PlayBeep()
                If MsgBox("LAST CHANCE! CLICK OK TO PERMANENTLY DELETE THIS ORDER FROM THE DEVICE.", MsgBoxStyle.OkCancel, gstrAppName & " - Delete Order?") <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
            End If

            ObjSettings.ObjSelOrder.DeleteOrder()

            PerformClose()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)

        End Try

    End Sub

    ''' <summary>
    ''' Clears the selected customer and cleans up the selected order before closing the form.
    ''' ObjSelOrder itself is not set to Nothing here.
    ''' </summary>
    Private Sub PerformClose()

        Try
            If Not ObjSettings.ObjCustomers.ObjSelCustomer Is Nothing Then
                ObjSettings.ObjCustomers.ObjSelCustomer = Nothing
            End If

            If Not ObjSettings.ObjSelOrder Is Nothing Then
                ObjSettings.ObjSelOrder.Cleanup()
            End If
            Me.Close()

        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)

        End Try

    End Sub

    Private Sub TxtEnteredData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEnteredData.TextChanged

    End Sub

    Private Sub DgLines_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgLines.CellContentClick

    End Sub

End Class
