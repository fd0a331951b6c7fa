''' <summary>
''' Maintenance > Collection Device: the scan type, the port and the device file paths, loaded with
''' LoadCollectionDeviceSettings and written with SaveCollectionDeviceSettings. The main window
''' refreshes after this closes, so a new scan type (Ticker, Telxon) takes effect there.
''' </summary>
Public Class FrmDEPCollection

    ''' <summary>
    ''' Holds the failure text from LoadUI or SaveUI so the calling handler can raise it again and
    ''' show it in the error box.
    ''' </summary>
    Private mstrError As String = ""

    Private Sub FrmDEPCollection_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A blank message clears the label here, so text from an earlier action does not stay
            ' on screen.
            StrMessage("")
            If Not LoadUI() Then Throw New Exception(mstrError)
            StrMessage("Collection device settings loaded.")
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

    Private Function LoadUI() As Boolean
        Try
            ' The scan types fill the list first so that the stored scan type can select an item
            ' at the end of LoadUI. If the stored type lies past the list's end, setting
            ' SelectedIndex throws and LoadUI returns False.
            If Not LoadScanTypesCBO(cboScanType) Then Throw New Exception("Could not load the scan types.")
            If Not ObjSettings.LoadCollectionDeviceSettings Then Throw New Exception(ObjSettings.StrError)

            txtPort.Text = ObjSettings.StrColDevPort
            txtCS3070PathFile.Text = ObjSettings.StrPathFileLoadCS3070
            ' Only the exact text "True" checks the box. SaveUI stores CStr of the check state,
            ' which is "True" or "False", so the value reads back the same way.
            chkMultItemAdd.Checked = (ObjSettings.StrMultItemAdd = "True")
            chkCDREAN8.Checked = ObjSettings.BlnCDREAN8enabled
            chkAddItemsNotInFile.Checked = ObjSettings.BlnAddItemsNotInFile
            txtTextPathFile.Text = ObjSettings.StrPathFileLoadText
            txtCSVPathFile.Text = ObjSettings.StrPathFileLoadCSV
            txtOPL9728PathFile.Text = ObjSettings.StrPathFileLoadOPL9728CSV
            ' The list position is the scan type (EnumScanType), so the stored type selects its name.
            cboScanType.SelectedIndex = ObjSettings.IntScanType
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function SaveUI() As Boolean
        Try
            ' With no item selected the index is -1, and -1 is stored as the scan type.
            ObjSettings.IntScanType = cboScanType.SelectedIndex
            ObjSettings.StrColDevPort = txtPort.Text.Trim
            ObjSettings.StrPathFileLoadCS3070 = txtCS3070PathFile.Text.Trim
            ObjSettings.StrMultItemAdd = CStr(chkMultItemAdd.Checked)
            ObjSettings.BlnCDREAN8enabled = chkCDREAN8.Checked
            ObjSettings.BlnAddItemsNotInFile = chkAddItemsNotInFile.Checked
            ' The settings object reports its own failure text in StrError, which becomes the
            ' message shown to the user.
            If Not ObjSettings.SaveCollectionDeviceSettings Then Throw New Exception(ObjSettings.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#Region "Button Functions (Save/Exit)"

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            StrMessage("")
            If Not SaveUI() Then Throw New Exception(mstrError)
            StrMessage("Collection device settings saved.")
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
        ' Unlike StrMessageBox, a blank message empties the label rather than being ignored.
        If pstrMessage.Trim.Length = 0 Then lblMessage.Text = "" : Exit Sub
        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
        Else
            lblMessage.Text = pstrMessage
        End If
    End Sub

    ''' <summary>
    ''' Each message goes to both the label and a message box. Only the label text gets the "Error :
    ''' " prefix; for errors the prefix moves to the box's title instead.
    ''' </summary>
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
