''' <summary>
''' Start > Initial Settings: the first setup of a device. The mode, the customer or salesman number
''' and the device code are written with SaveModeSettings; Import fetches this device's settings file
''' (or the general Customer.INI / Salesrep.INI) from the host with ObjHostServer.InitializeINI.
''' </summary>
Public Class FrmDEPInitialSettings

    Private mstrError As String = ""
    Public mblnComingFromMain As Boolean = False 'set by the main window's Start menu

    Private Sub FrmDEPInitialSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            StrMessage("")
            If Not ObjSettings.LoadModeCBO(cboMode) Then Throw New Exception(ObjSettings.StrError)
            If Not ObjSettings.LoadModeSettings Then Throw New Exception(ObjSettings.StrError)
            DisplayUI()
            StrMessage("Initial settings loaded.")
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub DisplayUI()
        cboMode.SelectedIndex = ObjSettings.IntModeIndex
        txtCustNo.Text = ObjSettings.StrCustNo
        txtSlsmnNo.Text = ObjSettings.StrSlsmnNo
        ' One entry per character of the settings' device alphabet, so the index is the code.
        cboDevice.SelectedIndex = ObjSettings.IntDeviceIndex
        lblDistributorName.Text = ObjSettings.StrDistributorName
    End Sub

    ''' <summary>
    ''' Copies the fields into ObjSettings; True also writes the mode settings to the registry.
    ''' </summary>
    Private Function SaveUI(ByVal pblnSaveToRegistry As Boolean) As Boolean
        Try
            ObjSettings.IntModeIndex = cboMode.SelectedIndex
            ObjSettings.StrCustNo = txtCustNo.Text.Trim
            ObjSettings.StrSlsmnNo = txtSlsmnNo.Text.Trim
            ObjSettings.IntDeviceIndex = cboDevice.SelectedIndex
            If pblnSaveToRegistry Then
                If Not ObjSettings.SaveModeSettings Then Throw New Exception(ObjSettings.StrError)
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#Region "Button Functions (Import/Save/Exit)"

    Private Sub BtnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Try
            StrMessage("")
            Me.Cursor = Cursors.WaitCursor
            ' The settings file is named from the mode, number and device code on the screen.
            If Not SaveUI(False) Then Throw New Exception(mstrError)
            If Not ObjSettings.ObjHostServer.InitializeINI Then
                Throw New Exception("Could not import the settings from the host. " & ObjSettings.ObjHostServer.StrError &
                                    " " & ObjSettings.ObjHostServer.StrMessage)
            End If
            DisplayUI()
            Me.Cursor = Cursors.Arrow
            StrMessageBox("Settings imported from the host.")
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            StrMessage("")
            If Not SaveUI(True) Then Throw New Exception(mstrError)
            DisplayUI()
            StrMessage("Initial settings saved.")
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

#End Region

#Region "String Messages (StrMessage/StrMessage Box)"

    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then lblMessage.Text = "" : Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.Text = pstrMessage
        End If
    End Sub

    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        If pstrMessage.Trim.Length = 0 Then Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
            Exit Sub
        End If
        lblMessage.Text = pstrMessage
        MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
    End Sub

#End Region

End Class
