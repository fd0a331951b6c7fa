''' <summary>
''' Maintenance > Host Connect: shows the host (FTP) settings that the transfer code reads and saves
''' them with SaveHostSettings. The main window refreshes itself after this form closes.
''' </summary>
Public Class FrmDEPHost

    ''' <summary>
    ''' Holds the last error text. LoadUI and SaveUI fill it and return False, and the Load and Save
    ''' handlers throw it again so that one Catch shows it.
    ''' </summary>
    Private mstrError As String = ""

#Region "Class Methods"
    ''' <summary>
    ''' A colour above 0 shows red text with the "Error : " prefix. A colour of 0 or below shows
    ''' plain black text. A blank message is still written, so the label is cleared.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pintColor > 0 Then
            lblMessage.ForeColor = Color.Red
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.ForeColor = Color.Black
            lblMessage.Text = pstrMessage
        End If
    End Sub
    ''' <summary>
    ''' A blank or whitespace message does nothing. Otherwise the label is set through StrMessage
    ''' before the modal box, and both boxes use the Information icon, so only the title marks an
    ''' error.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        StrMessage(pstrMessage, pintColor)
        If pintColor > 0 Then
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
        Else
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
        End If
    End Sub
#End Region

    Private Sub FrmDEPHost_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The success text is shown only when LoadUI filled every field. A failure goes to the
            ' Catch with LoadUI's own message.
            If Not LoadUI() Then Throw New Exception(mstrError)
            StrMessage("Host settings loaded.")
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored host settings and shows them.
    ''' </summary>
    Private Function LoadUI() As Boolean
        Try
            ' The settings are loaded before any control is touched, so a failed load leaves every
            ' field at its designer value.
            If Not ObjSettings.LoadHostSettings() Then Throw New Exception(ObjSettings.StrError)

            txtFTPSite.Text = ObjSettings.StrHostFTPSite
            chkUseInternal.Checked = ObjSettings.BlnHostUseInternal
            txtFTPSiteI.Text = ObjSettings.StrHostFTPSiteI
            txtFTPPort.Text = ObjSettings.StrHostFTPPort
            txtCnnTimeout.Text = ObjSettings.StrHostCnnTimeout
            txtHostFolder.Text = ObjSettings.StrHostCALRODORFolder
            txtUsername.Text = ObjSettings.StrHostUsername
            txtPassword.Text = ObjSettings.StrHostPassword
            chkPassive.Checked = ObjSettings.BlnHostUsePassive
            chkBinary.Checked = ObjSettings.BlnHostUseBinary
            chkKeepAlive.Checked = ObjSettings.BlnHostKeepAlive
            chkEnableSSL.Checked = ObjSettings.BlnHostEnableSSL
            chkTestCnnOnStart.Checked = ObjSettings.BlnTestCnnOnStart
            chkZipDOFiles.Checked = ObjSettings.BlnZipDOFiles
            chkJSONFiles.Checked = ObjSettings.BlnJSONFiles
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the fields into the settings and writes them to the registry.
    ''' </summary>
    Private Function SaveUI() As Boolean
        Try
            ' The text boxes are trimmed before they are stored, e.g. " ftp.host " is saved as
            ' "ftp.host".
            ObjSettings.StrHostFTPSite = txtFTPSite.Text.Trim
            ObjSettings.BlnHostUseInternal = chkUseInternal.Checked
            ObjSettings.StrHostFTPSiteI = txtFTPSiteI.Text.Trim
            ObjSettings.StrHostFTPPort = txtFTPPort.Text.Trim
            ObjSettings.StrHostCnnTimeout = txtCnnTimeout.Text.Trim
            ObjSettings.StrHostCALRODORFolder = txtHostFolder.Text.Trim
            ObjSettings.StrHostUsername = txtUsername.Text.Trim
            ' The password is not trimmed, so leading or trailing spaces stay part of it.
            ObjSettings.StrHostPassword = txtPassword.Text
            ObjSettings.BlnHostUsePassive = chkPassive.Checked
            ObjSettings.BlnHostUseBinary = chkBinary.Checked
            ObjSettings.BlnHostKeepAlive = chkKeepAlive.Checked
            ObjSettings.BlnHostEnableSSL = chkEnableSSL.Checked
            ObjSettings.BlnTestCnnOnStart = chkTestCnnOnStart.Checked
            ObjSettings.BlnZipDOFiles = chkZipDOFiles.Checked
            ObjSettings.BlnJSONFiles = chkJSONFiles.Checked

            ' Every property is copied before this write, so ObjSettings holds the edited values
            ' in memory even when SaveHostSettings fails.
            If Not ObjSettings.SaveHostSettings() Then Throw New Exception(ObjSettings.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' On failure the form stays open with the error shown, and OK is set only after a
            ' successful save.
            If Not SaveUI() Then Throw New Exception(mstrError)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' ObjSettings is left unchanged because SaveUI never runs here.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
