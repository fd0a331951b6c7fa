<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDEPCollection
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
        Me.grpDevice = New System.Windows.Forms.GroupBox()
        Me.lblScanType = New System.Windows.Forms.Label()
        Me.cboScanType = New System.Windows.Forms.ComboBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.lblCS3070PathFile = New System.Windows.Forms.Label()
        Me.txtCS3070PathFile = New System.Windows.Forms.TextBox()
        Me.chkMultItemAdd = New System.Windows.Forms.CheckBox()
        Me.chkCDREAN8 = New System.Windows.Forms.CheckBox()
        Me.chkAddItemsNotInFile = New System.Windows.Forms.CheckBox()
        Me.grpPaths = New System.Windows.Forms.GroupBox()
        Me.lblTextPathFile = New System.Windows.Forms.Label()
        Me.txtTextPathFile = New System.Windows.Forms.TextBox()
        Me.lblCSVPathFile = New System.Windows.Forms.Label()
        Me.txtCSVPathFile = New System.Windows.Forms.TextBox()
        Me.lblOPL9728PathFile = New System.Windows.Forms.Label()
        Me.txtOPL9728PathFile = New System.Windows.Forms.TextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpDevice.SuspendLayout()
        Me.grpPaths.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDevice
        '
        Me.grpDevice.Controls.Add(Me.chkAddItemsNotInFile)
        Me.grpDevice.Controls.Add(Me.chkCDREAN8)
        Me.grpDevice.Controls.Add(Me.chkMultItemAdd)
        Me.grpDevice.Controls.Add(Me.txtCS3070PathFile)
        Me.grpDevice.Controls.Add(Me.lblCS3070PathFile)
        Me.grpDevice.Controls.Add(Me.txtPort)
        Me.grpDevice.Controls.Add(Me.lblPort)
        Me.grpDevice.Controls.Add(Me.cboScanType)
        Me.grpDevice.Controls.Add(Me.lblScanType)
        Me.grpDevice.Location = New System.Drawing.Point(12, 12)
        Me.grpDevice.Name = "grpDevice"
        Me.grpDevice.Size = New System.Drawing.Size(560, 178)
        Me.grpDevice.TabIndex = 0
        Me.grpDevice.TabStop = False
        Me.grpDevice.Text = "Collection Device"
        '
        'lblScanType
        '
        Me.lblScanType.AutoSize = True
        Me.lblScanType.Location = New System.Drawing.Point(16, 28)
        Me.lblScanType.Name = "lblScanType"
        Me.lblScanType.Size = New System.Drawing.Size(120, 13)
        Me.lblScanType.TabIndex = 1
        Me.lblScanType.Text = "Scan Type"
        '
        'cboScanType
        '
        Me.cboScanType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScanType.FormattingEnabled = True
        Me.cboScanType.Location = New System.Drawing.Point(150, 25)
        Me.cboScanType.Name = "cboScanType"
        Me.cboScanType.Size = New System.Drawing.Size(220, 21)
        Me.cboScanType.TabIndex = 2
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(16, 58)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(120, 13)
        Me.lblPort.TabIndex = 3
        Me.lblPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(150, 55)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(80, 20)
        Me.txtPort.TabIndex = 4
        '
        'lblCS3070PathFile
        '
        Me.lblCS3070PathFile.AutoSize = True
        Me.lblCS3070PathFile.Location = New System.Drawing.Point(16, 88)
        Me.lblCS3070PathFile.Name = "lblCS3070PathFile"
        Me.lblCS3070PathFile.Size = New System.Drawing.Size(120, 13)
        Me.lblCS3070PathFile.TabIndex = 5
        Me.lblCS3070PathFile.Text = "Scanned Barcodes File"
        '
        'txtCS3070PathFile
        '
        Me.txtCS3070PathFile.Location = New System.Drawing.Point(150, 85)
        Me.txtCS3070PathFile.Name = "txtCS3070PathFile"
        Me.txtCS3070PathFile.Size = New System.Drawing.Size(390, 20)
        Me.txtCS3070PathFile.TabIndex = 6
        '
        'chkMultItemAdd
        '
        Me.chkMultItemAdd.AutoSize = True
        Me.chkMultItemAdd.Location = New System.Drawing.Point(150, 115)
        Me.chkMultItemAdd.Name = "chkMultItemAdd"
        Me.chkMultItemAdd.Size = New System.Drawing.Size(250, 17)
        Me.chkMultItemAdd.TabIndex = 7
        Me.chkMultItemAdd.Text = "Add multiple items to an order"
        Me.chkMultItemAdd.UseVisualStyleBackColor = True
        '
        'chkCDREAN8
        '
        Me.chkCDREAN8.AutoSize = True
        Me.chkCDREAN8.Location = New System.Drawing.Point(150, 135)
        Me.chkCDREAN8.Name = "chkCDREAN8"
        Me.chkCDREAN8.Size = New System.Drawing.Size(160, 17)
        Me.chkCDREAN8.TabIndex = 8
        Me.chkCDREAN8.Text = "EAN-8 check digit"
        Me.chkCDREAN8.UseVisualStyleBackColor = True
        '
        'chkAddItemsNotInFile
        '
        Me.chkAddItemsNotInFile.AutoSize = True
        Me.chkAddItemsNotInFile.Location = New System.Drawing.Point(150, 155)
        Me.chkAddItemsNotInFile.Name = "chkAddItemsNotInFile"
        Me.chkAddItemsNotInFile.Size = New System.Drawing.Size(200, 17)
        Me.chkAddItemsNotInFile.TabIndex = 9
        Me.chkAddItemsNotInFile.Text = "Add items not in the item file"
        Me.chkAddItemsNotInFile.UseVisualStyleBackColor = True
        '
        'grpPaths
        '
        Me.grpPaths.Controls.Add(Me.txtOPL9728PathFile)
        Me.grpPaths.Controls.Add(Me.lblOPL9728PathFile)
        Me.grpPaths.Controls.Add(Me.txtCSVPathFile)
        Me.grpPaths.Controls.Add(Me.lblCSVPathFile)
        Me.grpPaths.Controls.Add(Me.txtTextPathFile)
        Me.grpPaths.Controls.Add(Me.lblTextPathFile)
        Me.grpPaths.Location = New System.Drawing.Point(12, 196)
        Me.grpPaths.Name = "grpPaths"
        Me.grpPaths.Size = New System.Drawing.Size(560, 112)
        Me.grpPaths.TabIndex = 10
        Me.grpPaths.TabStop = False
        Me.grpPaths.Text = "Device Files"
        '
        'lblTextPathFile
        '
        Me.lblTextPathFile.AutoSize = True
        Me.lblTextPathFile.Location = New System.Drawing.Point(16, 28)
        Me.lblTextPathFile.Name = "lblTextPathFile"
        Me.lblTextPathFile.Size = New System.Drawing.Size(120, 13)
        Me.lblTextPathFile.TabIndex = 11
        Me.lblTextPathFile.Text = "Text File"
        '
        'txtTextPathFile
        '
        Me.txtTextPathFile.ReadOnly = True
        Me.txtTextPathFile.Location = New System.Drawing.Point(150, 25)
        Me.txtTextPathFile.Name = "txtTextPathFile"
        Me.txtTextPathFile.Size = New System.Drawing.Size(390, 20)
        Me.txtTextPathFile.TabIndex = 12
        '
        'lblCSVPathFile
        '
        Me.lblCSVPathFile.AutoSize = True
        Me.lblCSVPathFile.Location = New System.Drawing.Point(16, 54)
        Me.lblCSVPathFile.Name = "lblCSVPathFile"
        Me.lblCSVPathFile.Size = New System.Drawing.Size(120, 13)
        Me.lblCSVPathFile.TabIndex = 13
        Me.lblCSVPathFile.Text = "CSV File"
        '
        'txtCSVPathFile
        '
        Me.txtCSVPathFile.ReadOnly = True
        Me.txtCSVPathFile.Location = New System.Drawing.Point(150, 51)
        Me.txtCSVPathFile.Name = "txtCSVPathFile"
        Me.txtCSVPathFile.Size = New System.Drawing.Size(390, 20)
        Me.txtCSVPathFile.TabIndex = 14
        '
        'lblOPL9728PathFile
        '
        Me.lblOPL9728PathFile.AutoSize = True
        Me.lblOPL9728PathFile.Location = New System.Drawing.Point(16, 80)
        Me.lblOPL9728PathFile.Name = "lblOPL9728PathFile"
        Me.lblOPL9728PathFile.Size = New System.Drawing.Size(120, 13)
        Me.lblOPL9728PathFile.TabIndex = 15
        Me.lblOPL9728PathFile.Text = "OPL9728 File"
        '
        'txtOPL9728PathFile
        '
        Me.txtOPL9728PathFile.ReadOnly = True
        Me.txtOPL9728PathFile.Location = New System.Drawing.Point(150, 77)
        Me.txtOPL9728PathFile.Name = "txtOPL9728PathFile"
        Me.txtOPL9728PathFile.Size = New System.Drawing.Size(390, 20)
        Me.txtOPL9728PathFile.TabIndex = 16
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(12, 320)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(390, 40)
        Me.lblMessage.TabIndex = 17
        Me.lblMessage.Text = "..."
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(416, 320)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 32)
        Me.btnSave.TabIndex = 18
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(497, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 32)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "E&xit"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmDEPCollection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 370)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.grpPaths)
        Me.Controls.Add(Me.grpDevice)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDEPCollection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CALRODOR Express - Collection Device"
        Me.grpDevice.ResumeLayout(False)
        Me.grpDevice.PerformLayout()
        Me.grpPaths.ResumeLayout(False)
        Me.grpPaths.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpDevice As GroupBox
    Friend WithEvents lblScanType As Label
    Friend WithEvents cboScanType As ComboBox
    Friend WithEvents lblPort As Label
    Friend WithEvents txtPort As TextBox
    Friend WithEvents lblCS3070PathFile As Label
    Friend WithEvents txtCS3070PathFile As TextBox
    Friend WithEvents chkMultItemAdd As CheckBox
    Friend WithEvents chkCDREAN8 As CheckBox
    Friend WithEvents chkAddItemsNotInFile As CheckBox
    Friend WithEvents grpPaths As GroupBox
    Friend WithEvents lblTextPathFile As Label
    Friend WithEvents txtTextPathFile As TextBox
    Friend WithEvents lblCSVPathFile As Label
    Friend WithEvents txtCSVPathFile As TextBox
    Friend WithEvents lblOPL9728PathFile As Label
    Friend WithEvents txtOPL9728PathFile As TextBox
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
End Class
