<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDEPHost
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpHost = New System.Windows.Forms.GroupBox()
        Me.lblFTPSite = New System.Windows.Forms.Label()
        Me.txtFTPSite = New System.Windows.Forms.TextBox()
        Me.lblFTPSiteI = New System.Windows.Forms.Label()
        Me.txtFTPSiteI = New System.Windows.Forms.TextBox()
        Me.lblFTPPort = New System.Windows.Forms.Label()
        Me.txtFTPPort = New System.Windows.Forms.TextBox()
        Me.lblCnnTimeout = New System.Windows.Forms.Label()
        Me.txtCnnTimeout = New System.Windows.Forms.TextBox()
        Me.lblHostFolder = New System.Windows.Forms.Label()
        Me.txtHostFolder = New System.Windows.Forms.TextBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.chkUseInternal = New System.Windows.Forms.CheckBox()
        Me.chkPassive = New System.Windows.Forms.CheckBox()
        Me.chkBinary = New System.Windows.Forms.CheckBox()
        Me.chkKeepAlive = New System.Windows.Forms.CheckBox()
        Me.chkEnableSSL = New System.Windows.Forms.CheckBox()
        Me.chkTestCnnOnStart = New System.Windows.Forms.CheckBox()
        Me.chkZipDOFiles = New System.Windows.Forms.CheckBox()
        Me.chkJSONFiles = New System.Windows.Forms.CheckBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpHost.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpHost
        '
        Me.grpHost.Controls.Add(Me.lblFTPSite)
        Me.grpHost.Controls.Add(Me.txtFTPSite)
        Me.grpHost.Controls.Add(Me.lblFTPSiteI)
        Me.grpHost.Controls.Add(Me.txtFTPSiteI)
        Me.grpHost.Controls.Add(Me.lblFTPPort)
        Me.grpHost.Controls.Add(Me.txtFTPPort)
        Me.grpHost.Controls.Add(Me.lblCnnTimeout)
        Me.grpHost.Controls.Add(Me.txtCnnTimeout)
        Me.grpHost.Controls.Add(Me.lblHostFolder)
        Me.grpHost.Controls.Add(Me.txtHostFolder)
        Me.grpHost.Controls.Add(Me.lblUsername)
        Me.grpHost.Controls.Add(Me.txtUsername)
        Me.grpHost.Controls.Add(Me.lblPassword)
        Me.grpHost.Controls.Add(Me.txtPassword)
        Me.grpHost.Location = New System.Drawing.Point(12, 12)
        Me.grpHost.Name = "grpHost"
        Me.grpHost.Size = New System.Drawing.Size(400, 240)
        Me.grpHost.TabIndex = 0
        Me.grpHost.TabStop = False
        Me.grpHost.Text = "Host"
        '
        'lblFTPSite
        '
        Me.lblFTPSite.Location = New System.Drawing.Point(10, 27)
        Me.lblFTPSite.Name = "lblFTPSite"
        Me.lblFTPSite.Size = New System.Drawing.Size(110, 20)
        Me.lblFTPSite.TabIndex = 0
        Me.lblFTPSite.Text = "FTP Site"
        '
        'txtFTPSite
        '
        Me.txtFTPSite.Location = New System.Drawing.Point(125, 24)
        Me.txtFTPSite.Name = "txtFTPSite"
        Me.txtFTPSite.Size = New System.Drawing.Size(260, 22)
        Me.txtFTPSite.TabIndex = 1
        '
        'lblFTPSiteI
        '
        Me.lblFTPSiteI.Location = New System.Drawing.Point(10, 57)
        Me.lblFTPSiteI.Name = "lblFTPSiteI"
        Me.lblFTPSiteI.Size = New System.Drawing.Size(110, 20)
        Me.lblFTPSiteI.TabIndex = 2
        Me.lblFTPSiteI.Text = "Internal Site"
        '
        'txtFTPSiteI
        '
        Me.txtFTPSiteI.Location = New System.Drawing.Point(125, 54)
        Me.txtFTPSiteI.Name = "txtFTPSiteI"
        Me.txtFTPSiteI.Size = New System.Drawing.Size(260, 22)
        Me.txtFTPSiteI.TabIndex = 3
        '
        'lblFTPPort
        '
        Me.lblFTPPort.Location = New System.Drawing.Point(10, 87)
        Me.lblFTPPort.Name = "lblFTPPort"
        Me.lblFTPPort.Size = New System.Drawing.Size(110, 20)
        Me.lblFTPPort.TabIndex = 4
        Me.lblFTPPort.Text = "Port"
        '
        'txtFTPPort
        '
        Me.txtFTPPort.Location = New System.Drawing.Point(125, 84)
        Me.txtFTPPort.Name = "txtFTPPort"
        Me.txtFTPPort.Size = New System.Drawing.Size(260, 22)
        Me.txtFTPPort.TabIndex = 5
        '
        'lblCnnTimeout
        '
        Me.lblCnnTimeout.Location = New System.Drawing.Point(10, 117)
        Me.lblCnnTimeout.Name = "lblCnnTimeout"
        Me.lblCnnTimeout.Size = New System.Drawing.Size(110, 20)
        Me.lblCnnTimeout.TabIndex = 6
        Me.lblCnnTimeout.Text = "Timeout (ms)"
        '
        'txtCnnTimeout
        '
        Me.txtCnnTimeout.Location = New System.Drawing.Point(125, 114)
        Me.txtCnnTimeout.Name = "txtCnnTimeout"
        Me.txtCnnTimeout.Size = New System.Drawing.Size(260, 22)
        Me.txtCnnTimeout.TabIndex = 7
        '
        'lblHostFolder
        '
        Me.lblHostFolder.Location = New System.Drawing.Point(10, 147)
        Me.lblHostFolder.Name = "lblHostFolder"
        Me.lblHostFolder.Size = New System.Drawing.Size(110, 20)
        Me.lblHostFolder.TabIndex = 8
        Me.lblHostFolder.Text = "Host Folder"
        '
        'txtHostFolder
        '
        Me.txtHostFolder.Location = New System.Drawing.Point(125, 144)
        Me.txtHostFolder.Name = "txtHostFolder"
        Me.txtHostFolder.Size = New System.Drawing.Size(260, 22)
        Me.txtHostFolder.TabIndex = 9
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(10, 177)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(110, 20)
        Me.lblUsername.TabIndex = 10
        Me.lblUsername.Text = "Username"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(125, 174)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(260, 22)
        Me.txtUsername.TabIndex = 11
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(10, 207)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(110, 20)
        Me.lblPassword.TabIndex = 12
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(125, 204)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(260, 22)
        Me.txtPassword.TabIndex = 13
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.chkUseInternal)
        Me.grpOptions.Controls.Add(Me.chkPassive)
        Me.grpOptions.Controls.Add(Me.chkBinary)
        Me.grpOptions.Controls.Add(Me.chkKeepAlive)
        Me.grpOptions.Controls.Add(Me.chkEnableSSL)
        Me.grpOptions.Controls.Add(Me.chkTestCnnOnStart)
        Me.grpOptions.Controls.Add(Me.chkZipDOFiles)
        Me.grpOptions.Controls.Add(Me.chkJSONFiles)
        Me.grpOptions.Location = New System.Drawing.Point(420, 12)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(220, 240)
        Me.grpOptions.TabIndex = 1
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'chkUseInternal
        '
        Me.chkUseInternal.Location = New System.Drawing.Point(12, 22)
        Me.chkUseInternal.Name = "chkUseInternal"
        Me.chkUseInternal.Size = New System.Drawing.Size(200, 24)
        Me.chkUseInternal.TabIndex = 0
        Me.chkUseInternal.Text = "Use Internal Site"
        Me.chkUseInternal.UseVisualStyleBackColor = True
        '
        'chkPassive
        '
        Me.chkPassive.Location = New System.Drawing.Point(12, 50)
        Me.chkPassive.Name = "chkPassive"
        Me.chkPassive.Size = New System.Drawing.Size(200, 24)
        Me.chkPassive.TabIndex = 1
        Me.chkPassive.Text = "Passive Mode"
        Me.chkPassive.UseVisualStyleBackColor = True
        '
        'chkBinary
        '
        Me.chkBinary.Location = New System.Drawing.Point(12, 78)
        Me.chkBinary.Name = "chkBinary"
        Me.chkBinary.Size = New System.Drawing.Size(200, 24)
        Me.chkBinary.TabIndex = 2
        Me.chkBinary.Text = "Binary Transfers"
        Me.chkBinary.UseVisualStyleBackColor = True
        '
        'chkKeepAlive
        '
        Me.chkKeepAlive.Location = New System.Drawing.Point(12, 106)
        Me.chkKeepAlive.Name = "chkKeepAlive"
        Me.chkKeepAlive.Size = New System.Drawing.Size(200, 24)
        Me.chkKeepAlive.TabIndex = 3
        Me.chkKeepAlive.Text = "Keep Alive"
        Me.chkKeepAlive.UseVisualStyleBackColor = True
        '
        'chkEnableSSL
        '
        Me.chkEnableSSL.Location = New System.Drawing.Point(12, 134)
        Me.chkEnableSSL.Name = "chkEnableSSL"
        Me.chkEnableSSL.Size = New System.Drawing.Size(200, 24)
        Me.chkEnableSSL.TabIndex = 4
        Me.chkEnableSSL.Text = "Enable SSL"
        Me.chkEnableSSL.UseVisualStyleBackColor = True
        '
        'chkTestCnnOnStart
        '
        Me.chkTestCnnOnStart.Location = New System.Drawing.Point(12, 162)
        Me.chkTestCnnOnStart.Name = "chkTestCnnOnStart"
        Me.chkTestCnnOnStart.Size = New System.Drawing.Size(200, 24)
        Me.chkTestCnnOnStart.TabIndex = 5
        Me.chkTestCnnOnStart.Text = "Test Connection On Start"
        Me.chkTestCnnOnStart.UseVisualStyleBackColor = True
        '
        'chkZipDOFiles
        '
        Me.chkZipDOFiles.Location = New System.Drawing.Point(12, 190)
        Me.chkZipDOFiles.Name = "chkZipDOFiles"
        Me.chkZipDOFiles.Size = New System.Drawing.Size(200, 24)
        Me.chkZipDOFiles.TabIndex = 6
        Me.chkZipDOFiles.Text = "Zipped Office Files"
        Me.chkZipDOFiles.UseVisualStyleBackColor = True
        '
        'chkJSONFiles
        '
        Me.chkJSONFiles.Location = New System.Drawing.Point(12, 218)
        Me.chkJSONFiles.Name = "chkJSONFiles"
        Me.chkJSONFiles.Size = New System.Drawing.Size(200, 24)
        Me.chkJSONFiles.TabIndex = 7
        Me.chkJSONFiles.Text = "JSON Data Files"
        Me.chkJSONFiles.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 262)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(400, 40)
        Me.lblMessage.TabIndex = 4
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(430, 262)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 40)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(540, 262)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 40)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmDEPHost
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(652, 314)
        Me.Controls.Add(Me.grpHost)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDEPHost"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Host Connect"
        Me.grpHost.ResumeLayout(False)
        Me.grpHost.PerformLayout()
        Me.grpOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpHost As System.Windows.Forms.GroupBox
    Friend WithEvents lblFTPSite As System.Windows.Forms.Label
    Friend WithEvents txtFTPSite As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPSiteI As System.Windows.Forms.Label
    Friend WithEvents txtFTPSiteI As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPPort As System.Windows.Forms.Label
    Friend WithEvents txtFTPPort As System.Windows.Forms.TextBox
    Friend WithEvents lblCnnTimeout As System.Windows.Forms.Label
    Friend WithEvents txtCnnTimeout As System.Windows.Forms.TextBox
    Friend WithEvents lblHostFolder As System.Windows.Forms.Label
    Friend WithEvents txtHostFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseInternal As System.Windows.Forms.CheckBox
    Friend WithEvents chkPassive As System.Windows.Forms.CheckBox
    Friend WithEvents chkBinary As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepAlive As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableSSL As System.Windows.Forms.CheckBox
    Friend WithEvents chkTestCnnOnStart As System.Windows.Forms.CheckBox
    Friend WithEvents chkZipDOFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkJSONFiles As System.Windows.Forms.CheckBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
