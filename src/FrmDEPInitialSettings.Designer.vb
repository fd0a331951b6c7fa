<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDEPInitialSettings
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
        Me.grpMode = New System.Windows.Forms.GroupBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.lblCustNo = New System.Windows.Forms.Label()
        Me.txtCustNo = New System.Windows.Forms.TextBox()
        Me.lblSlsmnNo = New System.Windows.Forms.Label()
        Me.txtSlsmnNo = New System.Windows.Forms.TextBox()
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.cboDevice = New System.Windows.Forms.ComboBox()
        Me.lblDistributorName = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMode
        '
        Me.grpMode.Controls.Add(Me.cboDevice)
        Me.grpMode.Controls.Add(Me.lblDevice)
        Me.grpMode.Controls.Add(Me.txtSlsmnNo)
        Me.grpMode.Controls.Add(Me.lblSlsmnNo)
        Me.grpMode.Controls.Add(Me.txtCustNo)
        Me.grpMode.Controls.Add(Me.lblCustNo)
        Me.grpMode.Controls.Add(Me.cboMode)
        Me.grpMode.Controls.Add(Me.lblMode)
        Me.grpMode.Location = New System.Drawing.Point(12, 12)
        Me.grpMode.Name = "grpMode"
        Me.grpMode.Size = New System.Drawing.Size(400, 160)
        Me.grpMode.TabIndex = 0
        Me.grpMode.TabStop = False
        Me.grpMode.Text = "Device Setup"
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Location = New System.Drawing.Point(16, 28)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(120, 13)
        Me.lblMode.TabIndex = 1
        Me.lblMode.Text = "Mode"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.FormattingEnabled = True
        Me.cboMode.Location = New System.Drawing.Point(150, 25)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(200, 21)
        Me.cboMode.TabIndex = 2
        '
        'lblCustNo
        '
        Me.lblCustNo.AutoSize = True
        Me.lblCustNo.Location = New System.Drawing.Point(16, 58)
        Me.lblCustNo.Name = "lblCustNo"
        Me.lblCustNo.Size = New System.Drawing.Size(120, 13)
        Me.lblCustNo.TabIndex = 3
        Me.lblCustNo.Text = "Customer No."
        '
        'txtCustNo
        '
        Me.txtCustNo.Location = New System.Drawing.Point(150, 55)
        Me.txtCustNo.Name = "txtCustNo"
        Me.txtCustNo.Size = New System.Drawing.Size(110, 20)
        Me.txtCustNo.TabIndex = 4
        '
        'lblSlsmnNo
        '
        Me.lblSlsmnNo.AutoSize = True
        Me.lblSlsmnNo.Location = New System.Drawing.Point(16, 88)
        Me.lblSlsmnNo.Name = "lblSlsmnNo"
        Me.lblSlsmnNo.Size = New System.Drawing.Size(120, 13)
        Me.lblSlsmnNo.TabIndex = 5
        Me.lblSlsmnNo.Text = "Salesman No."
        '
        'txtSlsmnNo
        '
        Me.txtSlsmnNo.Location = New System.Drawing.Point(150, 85)
        Me.txtSlsmnNo.Name = "txtSlsmnNo"
        Me.txtSlsmnNo.Size = New System.Drawing.Size(110, 20)
        Me.txtSlsmnNo.TabIndex = 6
        '
        'lblDevice
        '
        Me.lblDevice.AutoSize = True
        Me.lblDevice.Location = New System.Drawing.Point(16, 118)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(120, 13)
        Me.lblDevice.TabIndex = 7
        Me.lblDevice.Text = "Device Code"
        '
        'cboDevice
        '
        Me.cboDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDevice.FormattingEnabled = True
        Me.cboDevice.Items.AddRange(New Object() {"0", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cboDevice.Location = New System.Drawing.Point(150, 115)
        Me.cboDevice.Name = "cboDevice"
        Me.cboDevice.Size = New System.Drawing.Size(110, 21)
        Me.cboDevice.TabIndex = 8
        '
        'lblDistributorName
        '
        Me.lblDistributorName.AutoSize = True
        Me.lblDistributorName.Location = New System.Drawing.Point(12, 180)
        Me.lblDistributorName.Name = "lblDistributorName"
        Me.lblDistributorName.Size = New System.Drawing.Size(400, 13)
        Me.lblDistributorName.TabIndex = 9
        Me.lblDistributorName.Text = "Distributor"
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(12, 200)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(400, 40)
        Me.lblMessage.TabIndex = 10
        Me.lblMessage.Text = "..."
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(12, 248)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(150, 32)
        Me.btnImport.TabIndex = 11
        Me.btnImport.Text = "&Import from Host"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(256, 248)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 32)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(337, 248)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 32)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "E&xit"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmDEPInitialSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 292)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblDistributorName)
        Me.Controls.Add(Me.grpMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDEPInitialSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CALRODOR Express - Initial Settings"
        Me.grpMode.ResumeLayout(False)
        Me.grpMode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpMode As GroupBox
    Friend WithEvents lblMode As Label
    Friend WithEvents cboMode As ComboBox
    Friend WithEvents lblCustNo As Label
    Friend WithEvents txtCustNo As TextBox
    Friend WithEvents lblSlsmnNo As Label
    Friend WithEvents txtSlsmnNo As TextBox
    Friend WithEvents lblDevice As Label
    Friend WithEvents cboDevice As ComboBox
    Friend WithEvents lblDistributorName As Label
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnImport As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
End Class
