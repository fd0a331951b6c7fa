<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmDEPOrderLine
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDEPOrderLine))
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.lblStdSellUnit = New System.Windows.Forms.Label()
        Me.lblCurUnitHdr = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.grpCR = New System.Windows.Forms.GroupBox()
        Me.lblCurReason = New System.Windows.Forms.Label()
        Me.lblDefReason = New System.Windows.Forms.Label()
        Me.cboReason = New System.Windows.Forms.ComboBox()
        Me.lblCurrentReason = New System.Windows.Forms.Label()
        Me.lblDefaultReason = New System.Windows.Forms.Label()
        Me.lblCReason = New System.Windows.Forms.Label()
        Me.grpPrice = New System.Windows.Forms.GroupBox()
        Me.lblCurPrice = New System.Windows.Forms.Label()
        Me.lblRegPrice = New System.Windows.Forms.Label()
        Me.lblCurPriceHdr = New System.Windows.Forms.Label()
        Me.lblRegPriceHdr = New System.Windows.Forms.Label()
        Me.lblPriceFormat = New System.Windows.Forms.Label()
        Me.lblNewPriceHdr = New System.Windows.Forms.Label()
        Me.txtNewPrice = New System.Windows.Forms.TextBox()
        Me.cboUnit = New System.Windows.Forms.ComboBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCurUnit = New System.Windows.Forms.Label()
        Me.grpQuantity = New System.Windows.Forms.GroupBox()
        Me.lblCurQty = New System.Windows.Forms.Label()
        Me.lblCurQtyHdr = New System.Windows.Forms.Label()
        Me.lblQty = New System.Windows.Forms.Label()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.grpCR.SuspendLayout()
        Me.grpPrice.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpQuantity.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(12, 503)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(84, 44)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "&Help"
        '
        'lblStdSellUnit
        '
        Me.lblStdSellUnit.AutoSize = True
        Me.lblStdSellUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStdSellUnit.Location = New System.Drawing.Point(24, 67)
        Me.lblStdSellUnit.Name = "lblStdSellUnit"
        Me.lblStdSellUnit.Size = New System.Drawing.Size(159, 20)
        Me.lblStdSellUnit.TabIndex = 2
        Me.lblStdSellUnit.Text = "Standard Selling Unit"
        '
        'lblCurUnitHdr
        '
        Me.lblCurUnitHdr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurUnitHdr.AutoSize = True
        Me.lblCurUnitHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurUnitHdr.Location = New System.Drawing.Point(23, 35)
        Me.lblCurUnitHdr.Name = "lblCurUnitHdr"
        Me.lblCurUnitHdr.Size = New System.Drawing.Size(95, 20)
        Me.lblCurUnitHdr.TabIndex = 0
        Me.lblCurUnitHdr.Text = "Current Unit"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(688, 503)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 44)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(598, 503)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 44)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'grpCR
        '
        Me.grpCR.Controls.Add(Me.lblCurReason)
        Me.grpCR.Controls.Add(Me.lblDefReason)
        Me.grpCR.Controls.Add(Me.cboReason)
        Me.grpCR.Controls.Add(Me.lblCurrentReason)
        Me.grpCR.Controls.Add(Me.lblDefaultReason)
        Me.grpCR.Controls.Add(Me.lblCReason)
        Me.grpCR.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCR.Location = New System.Drawing.Point(434, 57)
        Me.grpCR.Name = "grpCR"
        Me.grpCR.Size = New System.Drawing.Size(324, 246)
        Me.grpCR.TabIndex = 4
        Me.grpCR.TabStop = False
        Me.grpCR.Text = "Credit Reason"
        '
        'lblCurReason
        '
        Me.lblCurReason.AutoSize = True
        Me.lblCurReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurReason.Location = New System.Drawing.Point(189, 70)
        Me.lblCurReason.Name = "lblCurReason"
        Me.lblCurReason.Size = New System.Drawing.Size(18, 20)
        Me.lblCurReason.TabIndex = 3
        Me.lblCurReason.Text = "0"
        '
        'lblDefReason
        '
        Me.lblDefReason.AutoSize = True
        Me.lblDefReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefReason.Location = New System.Drawing.Point(189, 35)
        Me.lblDefReason.Name = "lblDefReason"
        Me.lblDefReason.Size = New System.Drawing.Size(18, 20)
        Me.lblDefReason.TabIndex = 1
        Me.lblDefReason.Text = "0"
        '
        'cboReason
        '
        Me.cboReason.FormattingEnabled = True
        Me.cboReason.Location = New System.Drawing.Point(27, 131)
        Me.cboReason.Name = "cboReason"
        Me.cboReason.Size = New System.Drawing.Size(271, 32)
        Me.cboReason.TabIndex = 5
        '
        'lblCurrentReason
        '
        Me.lblCurrentReason.AutoSize = True
        Me.lblCurrentReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentReason.Location = New System.Drawing.Point(23, 69)
        Me.lblCurrentReason.Name = "lblCurrentReason"
        Me.lblCurrentReason.Size = New System.Drawing.Size(122, 20)
        Me.lblCurrentReason.TabIndex = 2
        Me.lblCurrentReason.Text = "Current Reason"
        '
        'lblDefaultReason
        '
        Me.lblDefaultReason.AutoSize = True
        Me.lblDefaultReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultReason.Location = New System.Drawing.Point(23, 35)
        Me.lblDefaultReason.Name = "lblDefaultReason"
        Me.lblDefaultReason.Size = New System.Drawing.Size(121, 20)
        Me.lblDefaultReason.TabIndex = 0
        Me.lblDefaultReason.Text = "Default Reason"
        '
        'lblCReason
        '
        Me.lblCReason.AutoSize = True
        Me.lblCReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCReason.Location = New System.Drawing.Point(23, 107)
        Me.lblCReason.Name = "lblCReason"
        Me.lblCReason.Size = New System.Drawing.Size(99, 20)
        Me.lblCReason.TabIndex = 4
        Me.lblCReason.Text = "Line Reason"
        '
        'grpPrice
        '
        Me.grpPrice.Controls.Add(Me.lblCurPrice)
        Me.grpPrice.Controls.Add(Me.lblRegPrice)
        Me.grpPrice.Controls.Add(Me.lblCurPriceHdr)
        Me.grpPrice.Controls.Add(Me.lblRegPriceHdr)
        Me.grpPrice.Controls.Add(Me.lblPriceFormat)
        Me.grpPrice.Controls.Add(Me.lblNewPriceHdr)
        Me.grpPrice.Controls.Add(Me.txtNewPrice)
        Me.grpPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPrice.Location = New System.Drawing.Point(18, 309)
        Me.grpPrice.Name = "grpPrice"
        Me.grpPrice.Size = New System.Drawing.Size(396, 140)
        Me.grpPrice.TabIndex = 3
        Me.grpPrice.TabStop = False
        Me.grpPrice.Text = "Pricing"
        '
        'lblCurPrice
        '
        Me.lblCurPrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurPrice.AutoSize = True
        Me.lblCurPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurPrice.Location = New System.Drawing.Point(177, 64)
        Me.lblCurPrice.Name = "lblCurPrice"
        Me.lblCurPrice.Size = New System.Drawing.Size(18, 20)
        Me.lblCurPrice.TabIndex = 3
        Me.lblCurPrice.Text = "0"
        '
        'lblRegPrice
        '
        Me.lblRegPrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRegPrice.AutoSize = True
        Me.lblRegPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegPrice.Location = New System.Drawing.Point(177, 32)
        Me.lblRegPrice.Name = "lblRegPrice"
        Me.lblRegPrice.Size = New System.Drawing.Size(18, 20)
        Me.lblRegPrice.TabIndex = 1
        Me.lblRegPrice.Text = "0"
        '
        'lblCurPriceHdr
        '
        Me.lblCurPriceHdr.AutoSize = True
        Me.lblCurPriceHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurPriceHdr.Location = New System.Drawing.Point(24, 64)
        Me.lblCurPriceHdr.Name = "lblCurPriceHdr"
        Me.lblCurPriceHdr.Size = New System.Drawing.Size(125, 20)
        Me.lblCurPriceHdr.TabIndex = 2
        Me.lblCurPriceHdr.Text = "Current Override"
        '
        'lblRegPriceHdr
        '
        Me.lblRegPriceHdr.AutoSize = True
        Me.lblRegPriceHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegPriceHdr.Location = New System.Drawing.Point(24, 32)
        Me.lblRegPriceHdr.Name = "lblRegPriceHdr"
        Me.lblRegPriceHdr.Size = New System.Drawing.Size(104, 20)
        Me.lblRegPriceHdr.TabIndex = 0
        Me.lblRegPriceHdr.Text = "Regular Price"
        '
        'lblPriceFormat
        '
        Me.lblPriceFormat.AutoSize = True
        Me.lblPriceFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriceFormat.Location = New System.Drawing.Point(295, 98)
        Me.lblPriceFormat.Name = "lblPriceFormat"
        Me.lblPriceFormat.Size = New System.Drawing.Size(44, 20)
        Me.lblPriceFormat.TabIndex = 6
        Me.lblPriceFormat.Text = "Price"
        '
        'lblNewPriceHdr
        '
        Me.lblNewPriceHdr.AutoSize = True
        Me.lblNewPriceHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewPriceHdr.Location = New System.Drawing.Point(27, 98)
        Me.lblNewPriceHdr.Name = "lblNewPriceHdr"
        Me.lblNewPriceHdr.Size = New System.Drawing.Size(103, 20)
        Me.lblNewPriceHdr.TabIndex = 4
        Me.lblNewPriceHdr.Text = "New Override"
        '
        'txtNewPrice
        '
        Me.txtNewPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPrice.Location = New System.Drawing.Point(180, 95)
        Me.txtNewPrice.Name = "txtNewPrice"
        Me.txtNewPrice.Size = New System.Drawing.Size(100, 26)
        Me.txtNewPrice.TabIndex = 5
        '
        'cboUnit
        '
        Me.cboUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnit.FormattingEnabled = True
        Me.cboUnit.Location = New System.Drawing.Point(181, 101)
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(158, 28)
        Me.cboUnit.TabIndex = 4
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(23, 104)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(107, 20)
        Me.lblUnit.TabIndex = 3
        Me.lblUnit.Text = "Alternate Unit"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoEllipsis = True
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(14, 456)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(758, 44)
        Me.lblMessage.TabIndex = 5
        Me.lblMessage.Text = "..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItem
        '
        Me.lblItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem.Location = New System.Drawing.Point(23, 21)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(169, 20)
        Me.lblItem.TabIndex = 0
        Me.lblItem.Text = "Item : Item Description"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCurUnit)
        Me.GroupBox1.Controls.Add(Me.lblUnit)
        Me.GroupBox1.Controls.Add(Me.cboUnit)
        Me.GroupBox1.Controls.Add(Me.lblStdSellUnit)
        Me.GroupBox1.Controls.Add(Me.lblCurUnitHdr)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 153)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 150)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selling Unit"
        '
        'lblCurUnit
        '
        Me.lblCurUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurUnit.AutoSize = True
        Me.lblCurUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurUnit.Location = New System.Drawing.Point(177, 35)
        Me.lblCurUnit.Name = "lblCurUnit"
        Me.lblCurUnit.Size = New System.Drawing.Size(18, 20)
        Me.lblCurUnit.TabIndex = 1
        Me.lblCurUnit.Text = "0"
        '
        'grpQuantity
        '
        Me.grpQuantity.Controls.Add(Me.lblCurQty)
        Me.grpQuantity.Controls.Add(Me.lblCurQtyHdr)
        Me.grpQuantity.Controls.Add(Me.lblQty)
        Me.grpQuantity.Controls.Add(Me.txtQty)
        Me.grpQuantity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpQuantity.Location = New System.Drawing.Point(18, 57)
        Me.grpQuantity.Name = "grpQuantity"
        Me.grpQuantity.Size = New System.Drawing.Size(396, 90)
        Me.grpQuantity.TabIndex = 1
        Me.grpQuantity.TabStop = False
        Me.grpQuantity.Text = "Quantity"
        '
        'lblCurQty
        '
        Me.lblCurQty.AutoSize = True
        Me.lblCurQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurQty.Location = New System.Drawing.Point(177, 25)
        Me.lblCurQty.Name = "lblCurQty"
        Me.lblCurQty.Size = New System.Drawing.Size(18, 20)
        Me.lblCurQty.TabIndex = 1
        Me.lblCurQty.Text = "0"
        '
        'lblCurQtyHdr
        '
        Me.lblCurQtyHdr.AutoSize = True
        Me.lblCurQtyHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurQtyHdr.Location = New System.Drawing.Point(23, 25)
        Me.lblCurQtyHdr.Name = "lblCurQtyHdr"
        Me.lblCurQtyHdr.Size = New System.Drawing.Size(125, 20)
        Me.lblCurQtyHdr.TabIndex = 0
        Me.lblCurQtyHdr.Text = "Current Quantity"
        '
        'lblQty
        '
        Me.lblQty.AutoSize = True
        Me.lblQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQty.Location = New System.Drawing.Point(23, 54)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(68, 20)
        Me.lblQty.TabIndex = 2
        Me.lblQty.Text = "Quantity"
        '
        'txtQty
        '
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.Location = New System.Drawing.Point(180, 54)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(100, 26)
        Me.txtQty.TabIndex = 3
        '
        'frmDEPOrderLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 559)
        Me.Controls.Add(Me.grpQuantity)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpCR)
        Me.Controls.Add(Me.grpPrice)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblItem)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDEPOrderLine"
        Me.Text = "CALRODOR Express - Edit Orderline"
        Me.grpCR.ResumeLayout(False)
        Me.grpCR.PerformLayout()
        Me.grpPrice.ResumeLayout(False)
        Me.grpPrice.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpQuantity.ResumeLayout(False)
        Me.grpQuantity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblStdSellUnit As System.Windows.Forms.Label
    Friend WithEvents lblCurUnitHdr As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents grpCR As System.Windows.Forms.GroupBox
    Friend WithEvents lblCReason As System.Windows.Forms.Label
    Friend WithEvents grpPrice As System.Windows.Forms.GroupBox
    Friend WithEvents lblPriceFormat As System.Windows.Forms.Label
    Friend WithEvents lblNewPriceHdr As System.Windows.Forms.Label
    Friend WithEvents txtNewPrice As System.Windows.Forms.TextBox
    Friend WithEvents cboUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpQuantity As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurQtyHdr As System.Windows.Forms.Label
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents cboReason As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurrentReason As System.Windows.Forms.Label
    Friend WithEvents lblDefaultReason As System.Windows.Forms.Label
    Friend WithEvents lblCurPriceHdr As System.Windows.Forms.Label
    Friend WithEvents lblRegPriceHdr As System.Windows.Forms.Label
    Friend WithEvents lblCurQty As System.Windows.Forms.Label
    Friend WithEvents lblCurUnit As System.Windows.Forms.Label
    Friend WithEvents lblCurReason As System.Windows.Forms.Label
    Friend WithEvents lblDefReason As System.Windows.Forms.Label
    Friend WithEvents lblCurPrice As System.Windows.Forms.Label
    Friend WithEvents lblRegPrice As System.Windows.Forms.Label
End Class
