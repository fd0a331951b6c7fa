<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiaZALVERIAOverridePrc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiaZALVERIAOverridePrc))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.grpCR = New System.Windows.Forms.GroupBox()
        Me.TxtNewPrice = New System.Windows.Forms.TextBox()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblUnitPrice = New System.Windows.Forms.Label()
        Me.lblDefaultReason = New System.Windows.Forms.Label()
        Me.lblCReason = New System.Windows.Forms.Label()
        Me.grpCR.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(288, 306)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 44)
        Me.btnCancel.TabIndex = 67
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(198, 306)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 44)
        Me.btnSave.TabIndex = 66
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'grpCR
        '
        Me.grpCR.Controls.Add(Me.TxtNewPrice)
        Me.grpCR.Controls.Add(Me.lblItem)
        Me.grpCR.Controls.Add(Me.lblMessage)
        Me.grpCR.Controls.Add(Me.lblUnitPrice)
        Me.grpCR.Controls.Add(Me.lblDefaultReason)
        Me.grpCR.Controls.Add(Me.lblCReason)
        Me.grpCR.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCR.Location = New System.Drawing.Point(12, 12)
        Me.grpCR.Name = "grpCR"
        Me.grpCR.Size = New System.Drawing.Size(360, 288)
        Me.grpCR.TabIndex = 65
        Me.grpCR.TabStop = False
        Me.grpCR.Text = "Price"
        '
        'TxtNewPrice
        '
        Me.TxtNewPrice.Location = New System.Drawing.Point(186, 101)
        Me.TxtNewPrice.Name = "TxtNewPrice"
        Me.TxtNewPrice.Size = New System.Drawing.Size(100, 29)
        Me.TxtNewPrice.TabIndex = 64
        '
        'lblItem
        '
        Me.lblItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem.Location = New System.Drawing.Point(24, 25)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(169, 20)
        Me.lblItem.TabIndex = 63
        Me.lblItem.Text = "Item : Item Description"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(6, 220)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(348, 54)
        Me.lblMessage.TabIndex = 62
        Me.lblMessage.Text = "..."
        '
        'lblUnitPrice
        '
        Me.lblUnitPrice.AutoSize = True
        Me.lblUnitPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitPrice.Location = New System.Drawing.Point(189, 49)
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Size = New System.Drawing.Size(18, 20)
        Me.lblUnitPrice.TabIndex = 1
        Me.lblUnitPrice.Text = "0"
        '
        'lblDefaultReason
        '
        Me.lblDefaultReason.AutoSize = True
        Me.lblDefaultReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultReason.Location = New System.Drawing.Point(24, 49)
        Me.lblDefaultReason.Name = "lblDefaultReason"
        Me.lblDefaultReason.Size = New System.Drawing.Size(77, 20)
        Me.lblDefaultReason.TabIndex = 0
        Me.lblDefaultReason.Text = "Unit Price"
        '
        'lblCReason
        '
        Me.lblCReason.AutoSize = True
        Me.lblCReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCReason.Location = New System.Drawing.Point(23, 107)
        Me.lblCReason.Name = "lblCReason"
        Me.lblCReason.Size = New System.Drawing.Size(79, 20)
        Me.lblCReason.TabIndex = 4
        Me.lblCReason.Text = "New Price"
        '
        'DiaZALVERIAOverridePrc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 362)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpCR)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DiaZALVERIAOverridePrc"
        Me.Text = "ZALVERIA - Override Price"
        Me.grpCR.ResumeLayout(False)
        Me.grpCR.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents grpCR As System.Windows.Forms.GroupBox
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblUnitPrice As System.Windows.Forms.Label
    Friend WithEvents lblDefaultReason As System.Windows.Forms.Label
    Friend WithEvents lblCReason As System.Windows.Forms.Label
    Friend WithEvents TxtNewPrice As System.Windows.Forms.TextBox
End Class
