' Stand-in for the administrator sign-in (FrmDEPLogin), which cannot be had here. It asks for a user
' and a password like the sign-in does, but it grants nothing: OK always refuses and the dialog never
' closes with DialogResult.OK, so Mode Settings' Edit stays locked unless the settings already say
' administrator mode.
Public Class FrmDEPLogin

    Private mstrError As String = ""

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' Refused whatever is typed; the dialog stays open for Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.None
            lblMessage.Text = "Error : Sign-in refused. Administrator sign-in is not available."
            txtPassword.Text = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

End Class
