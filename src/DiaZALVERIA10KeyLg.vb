Option Explicit On

''' <summary>
''' Large keypad of the order entry screen (v2). The keys build a customer number (strField "Cust")
''' or an item number, UPC or quantity (strField "Item") in TxtItem, and Enter hands the value to
''' frmParent the way its entry boxes would: UpdateCustBox for a customer, UpdateItemBox for an
''' item in the standard selling unit, ProcessEnteredData with unit 1 and UpdateUnitBox for Each.
''' frmParent must be set before showing, as it supplies sounds and position.
''' </summary>
Public Class DiaZALVERIA10KeyLg

    Public mstrError As String = ""
    Public frmParent As FrmZALVERIAOrderEdit
    Public strField As String = ""
    ''' <summary>
    ''' True places the pad at the top left of the screen, otherwise it sits at the bottom right of
    ''' the parent.
    ''' </summary>
    Public blnTopLeft As Boolean = False
    Public blnSSU As Boolean = True

    Private Sub DiaZALVERIA10KeyLg_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LblMessage.Text = ""
            ' Units only apply to items. A customer number has none.
            If strField = "Cust" Then
                lblField.Text = "Customer Number"
                btnEach.Visible = False
                BtnSSU.Visible = False
            Else
                lblField.Text = "Item# or UPC# (or Qty)"
            End If
            If blnTopLeft Then
                Me.Location = New Point(0, 0)
            Else
                Me.Location = New Point(frmParent.Left + frmParent.Width - Me.Width - 20, frmParent.Top + frmParent.Height - Me.Height - 20)
            End If
            TxtItem.Select(TxtItem.Text.Length, 0)
        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' A customer number has at most 6 digits and an item or UPC 15, as in the parent's boxes.
    ''' </summary>
    Private Sub BtnDigit_Click(sender As Object, e As EventArgs) Handles Btn0.Click, Btn1.Click, Btn2.Click, Btn3.Click, Btn4.Click, Btn5.Click, Btn6.Click, Btn7.Click, Btn8.Click, Btn9.Click
        Try
            LblMessage.Text = ""
            Dim intMaxLength As Integer = 15
            If strField = "Cust" Then intMaxLength = 6
            If TxtItem.Text.Trim.Length >= intMaxLength Then
                frmParent.PlayBeep()
                LblMessage.Text = "Cannot be greater than " & intMaxLength.ToString & " numbers."
                Exit Sub
            End If
            TxtItem.Text = TxtItem.Text.Trim & CType(sender, Button).Text
            frmParent.PlaySound("Click")
        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub BtnBack_Click(sender As Object, e As EventArgs) Handles BtnBack.Click
        Try
            LblMessage.Text = ""
            If TxtItem.Text.Length > 0 Then
                TxtItem.Text = TxtItem.Text.Substring(0, TxtItem.Text.Length - 1)
                frmParent.PlaySound("Click")
            End If
        Catch ex As Exception
            LblMessage.Text = ex.Message
        End Try
    End Sub

    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click
        LblMessage.Text = ""
        TxtItem.Text = ""
    End Sub

    ''' <summary>
    ''' Each (unit 1) and SSU take turns at the same spot, like the quantity pad's unit buttons.
    ''' </summary>
    Private Sub BtnUnit_Click(sender As Object, e As EventArgs) Handles btnEach.Click, BtnSSU.Click
        blnSSU = (sender Is BtnSSU)
        btnEach.Visible = blnSSU
        BtnSSU.Visible = Not blnSSU
        frmParent.PlaySound("Click")
    End Sub

    ''' <summary>
    ''' The pad closes after handing over its value. The parent reports the result itself.
    ''' </summary>
    Private Sub BtnEnter_Click(sender As Object, e As EventArgs) Handles BtnEnter.Click
        Try
            Dim strValue As String = TxtItem.Text.Trim
            If strValue.Length = 0 Then
                frmParent.PlayBeep()
                LblMessage.Text = "Enter a number first."
                Exit Sub
            End If
            If strField = "Cust" Then
                frmParent.UpdateCustBox(strValue)
            ElseIf blnSSU Then
                frmParent.UpdateItemBox(strValue)
            Else
                frmParent.TxtEnteredData.Text = strValue
                If frmParent.ProcessEnteredData(strValue, 1) Then frmParent.UpdateUnitBox(False)
            End If
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            LblMessage.Text = mstrError
        End Try
    End Sub

End Class
