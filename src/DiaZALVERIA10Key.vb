''' <summary>
''' Ten-key pad of the order editor (10-Key Entry, or a double-click on the customer, item or
''' quantity box). strField says what the keyed number is: "Cust" a customer number, "Item" an
''' item number followed by its quantity, "Qty" the quantity of the item shown in txtItem. Enter
''' hands the number to the editor through UpdateCustBox, UpdateItemBox or UpdateQtyBox, the same
''' way a scan does, and the unit buttons pick the line's unit through UpdateUnitBox.
''' </summary>
Public Class DiaZALVERIA10Key

    Public frmParent As frmDEPOrderEdit
    ''' <summary>
    ''' "Cust", "Item" or "Qty". After an item is accepted the pad moves on to "Qty".
    ''' </summary>
    Public strField As String = "Item"
    ''' <summary>
    ''' True puts the pad in the top left corner of the screen, otherwise it sits at the bottom
    ''' right of the editor.
    ''' </summary>
    Public blnTopLeft As Boolean = False
    ''' <summary>
    ''' The digits keyed so far.
    ''' </summary>
    Public strData As String = ""

    Dim mstrError As String = ""
    ''' <summary>
    ''' The field the pad was opened for. A pad opened for "Qty" closes once the quantity is taken;
    ''' one opened for "Item" goes back to the next item.
    ''' </summary>
    Dim mstrOpenField As String = "Item"

#Region " Form "
    Private Sub DiaZALVERIA10Key_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ObjSettings.intFrm10KeyInstance += 1
            mstrOpenField = strField
            strData = ""
            lblMessage.Text = ""
            LoadUI()
            If blnTopLeft Then
                Me.Location = New Point(0, 0)
            Else
                Me.Location = New Point(frmParent.Left + frmParent.Width - Me.Width - 20, frmParent.Top + frmParent.Height - Me.Height - 20)
            End If
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub DiaZALVERIA10Key_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ObjSettings.intFrm10KeyInstance -= 1
    End Sub

    ''' <summary>
    ''' Labels the entry box for the field. The unit buttons work only while a quantity is keyed,
    ''' and show the first two units the editor offers for the item.
    ''' </summary>
    Public Function LoadUI() As Boolean
        Try
            txtData.Text = strData
            Select Case strField
                Case "Cust"
                    lblField.Text = "Cust#"
                    Me.Text = "CALRODOR Express - 10-Key Customer"
                Case "Qty"
                    lblField.Text = "Qty"
                    Me.Text = "CALRODOR Express - 10-Key Quantity"
                Case Else
                    lblField.Text = "Item#"
                    Me.Text = "CALRODOR Express - 10-Key Item"
            End Select
            lblItem.Visible = (strField = "Qty")
            txtItem.Visible = (strField = "Qty")

            btnSSU.Enabled = False
            btnUnit.Enabled = False
            btnSSU.Text = "SSU"
            btnUnit.Text = "Unit"
            If strField = "Qty" Then
                If frmParent.cboItemUnit.Items.Count > 0 Then
                    btnSSU.Text = frmParent.cboItemUnit.Items(0).ToString
                    btnSSU.Enabled = True
                End If
                If frmParent.cboItemUnit.Items.Count > 1 Then
                    btnUnit.Text = frmParent.cboItemUnit.Items(1).ToString
                    btnUnit.Enabled = True
                End If
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
            Return False
        End Try
    End Function
#End Region

#Region " Keys "
    Private Sub BtnDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click, btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, btn9.Click
        ProcessKey(CType(sender, Button).Text)
    End Sub

    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ProcessBack()
    End Sub

    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        frmParent.PlaySound("Click")
        strData = ""
        txtData.Text = strData
        lblMessage.Text = ""
    End Sub

    Private Sub BtnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        ProcessEnter()
    End Sub

    Private Sub BtnSSU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSSU.Click
        frmParent.PlaySound("Click")
        If Not frmParent.UpdateUnitBox(True) Then lblMessage.Text = "Unit not available."
    End Sub

    Private Sub BtnUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnit.Click
        frmParent.PlaySound("Click")
        If Not frmParent.UpdateUnitBox(False) Then lblMessage.Text = "Unit not available."
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The keyboard works the pad too: digits, Backspace and Enter.
    ''' </summary>
    Private Sub DiaZALVERIA10Key_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            Case "0"c To "9"c
                ProcessKey(e.KeyChar)
            Case ChrW(Keys.Back)
                ProcessBack()
            Case ChrW(Keys.Enter)
                ProcessEnter()
        End Select
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Adds a digit, up to the length the editor's box takes: 6 for a customer, 15 for an item and
    ''' 5 for a quantity.
    ''' </summary>
    Private Sub ProcessKey(ByVal pstrKey As String)
        Try
            lblMessage.Text = ""
            Dim intLen As Integer = 15
            Select Case strField
                Case "Cust"
                    intLen = 6
                Case "Qty"
                    intLen = 5
            End Select
            If strData.Length >= intLen Then
                frmParent.PlayBeep()
                lblMessage.Text = lblField.Text & " cannot be greater than " & intLen.ToString & " numbers."
            Else
                frmParent.PlaySound("Click")
                strData &= pstrKey
                txtData.Text = strData
            End If
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub ProcessBack()
        Try
            lblMessage.Text = ""
            If strData.Length > 0 Then
                frmParent.PlaySound("Click")
                strData = strData.Substring(0, strData.Length - 1)
            End If
            txtData.Text = strData
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    ''' <summary>
    ''' Hands the keyed number to the editor and keeps it in the editor's str10KeyResult. A customer
    ''' closes the pad. An item the editor accepts and waits a quantity for (its item box keeps the
    ''' number) moves the pad on to the quantity; an item the editor adds at once (a fixed quantity)
    ''' leaves the pad on the next item. A quantity the editor takes closes a pad opened for "Qty"
    ''' and otherwise goes back to the next item. Anything refused stays on the pad with a message.
    ''' </summary>
    Private Sub ProcessEnter()
        Try
            lblMessage.Text = ""
            If strData.Length = 0 Then Throw New Exception("Key in a number before Enter.")
            frmParent.str10KeyResult = strData
            Select Case strField
                Case "Cust"
                    If Not frmParent.UpdateCustBox(strData) Then Throw New Exception("Customer not valid.")
                    Me.Close()
                    Return
                Case "Qty"
                    If Not frmParent.UpdateQtyBox(strData) Then Throw New Exception("Quantity not valid.")
                    If mstrOpenField = "Qty" Then
                        Me.Close()
                        Return
                    End If
                    strField = "Item"
                    txtItem.Text = ""
                Case Else
                    Dim strPieces As String = frmParent.lblPieceCnt.Text
                    If Not frmParent.UpdateItemBox(strData) Then Throw New Exception("Item not found.")
                    If frmParent.txtItemNo.Text.Trim.Length > 0 Then
                        strField = "Qty"
                        txtItem.Text = frmParent.txtItemNo.Text.Trim
                    ElseIf frmParent.lblPieceCnt.Text = strPieces Then
                        ' The editor cleared its item box without adding a line: not found or refused.
                        Throw New Exception("Item not found.")
                    End If
            End Select
            strData = ""
            LoadUI()
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub
#End Region

End Class
