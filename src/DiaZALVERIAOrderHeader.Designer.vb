<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiaZALVERIAOrderHeader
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
        Me.grpOrdHdr = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboOrderType = New System.Windows.Forms.ComboBox()
        Me.lblRouteHeader = New System.Windows.Forms.Label()
        Me.txtRoute = New System.Windows.Forms.TextBox()
        Me.dtpShipDate = New System.Windows.Forms.DateTimePicker()
        Me.lblPOHeader = New System.Windows.Forms.Label()
        Me.txtPO = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.lblDefReasonHdr = New System.Windows.Forms.Label()
        Me.cboDefReason = New System.Windows.Forms.ComboBox()
        Me.lblWarehouse = New System.Windows.Forms.Label()
        Me.cboWarehouse = New System.Windows.Forms.ComboBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOrdHdr.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOrdHdr
        '
        Me.grpOrdHdr.Controls.Add(Me.Label1)
        Me.grpOrdHdr.Controls.Add(Me.cboOrderType)
        Me.grpOrdHdr.Controls.Add(Me.lblRouteHeader)
        Me.grpOrdHdr.Controls.Add(Me.txtRoute)
        Me.grpOrdHdr.Controls.Add(Me.dtpShipDate)
        Me.grpOrdHdr.Controls.Add(Me.lblPOHeader)
        Me.grpOrdHdr.Controls.Add(Me.txtPO)
        Me.grpOrdHdr.Controls.Add(Me.Label2)
        Me.grpOrdHdr.Controls.Add(Me.txtMessage)
        Me.grpOrdHdr.Controls.Add(Me.lblDefReasonHdr)
        Me.grpOrdHdr.Controls.Add(Me.cboDefReason)
        Me.grpOrdHdr.Controls.Add(Me.lblWarehouse)
        Me.grpOrdHdr.Controls.Add(Me.cboWarehouse)
        Me.grpOrdHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOrdHdr.ForeColor = System.Drawing.Color.Green
        Me.grpOrdHdr.Location = New System.Drawing.Point(12, 12)
        Me.grpOrdHdr.Name = "grpOrdHdr"
        Me.grpOrdHdr.Size = New System.Drawing.Size(460, 300)
        Me.grpOrdHdr.TabIndex = 0
        Me.grpOrdHdr.TabStop = False
        Me.grpOrdHdr.Text = "Order Header"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(15, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Order Type"
        '
        'cboOrderType
        '
        Me.cboOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrderType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrderType.FormattingEnabled = True
        Me.cboOrderType.Location = New System.Drawing.Point(150, 32)
        Me.cboOrderType.Name = "cboOrderType"
        Me.cboOrderType.Size = New System.Drawing.Size(290, 28)
        Me.cboOrderType.TabIndex = 1
        '
        'lblRouteHeader
        '
        Me.lblRouteHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRouteHeader.ForeColor = System.Drawing.Color.Black
        Me.lblRouteHeader.Location = New System.Drawing.Point(15, 77)
        Me.lblRouteHeader.Name = "lblRouteHeader"
        Me.lblRouteHeader.Size = New System.Drawing.Size(130, 26)
        Me.lblRouteHeader.TabIndex = 2
        Me.lblRouteHeader.Text = "Route"
        '
        'txtRoute
        '
        Me.txtRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoute.Location = New System.Drawing.Point(150, 74)
        Me.txtRoute.MaxLength = 6
        Me.txtRoute.Name = "txtRoute"
        Me.txtRoute.Size = New System.Drawing.Size(120, 26)
        Me.txtRoute.TabIndex = 3
        '
        'dtpShipDate
        '
        Me.dtpShipDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpShipDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpShipDate.Location = New System.Drawing.Point(150, 74)
        Me.dtpShipDate.Name = "dtpShipDate"
        Me.dtpShipDate.Size = New System.Drawing.Size(160, 26)
        Me.dtpShipDate.TabIndex = 4
        Me.dtpShipDate.Visible = False
        '
        'lblPOHeader
        '
        Me.lblPOHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPOHeader.ForeColor = System.Drawing.Color.Black
        Me.lblPOHeader.Location = New System.Drawing.Point(15, 119)
        Me.lblPOHeader.Name = "lblPOHeader"
        Me.lblPOHeader.Size = New System.Drawing.Size(130, 26)
        Me.lblPOHeader.TabIndex = 5
        Me.lblPOHeader.Text = "PO Number"
        '
        'txtPO
        '
        Me.txtPO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPO.Location = New System.Drawing.Point(150, 116)
        Me.txtPO.MaxLength = 22
        Me.txtPO.Name = "txtPO"
        Me.txtPO.Size = New System.Drawing.Size(290, 26)
        Me.txtPO.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(15, 161)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 26)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Message"
        '
        'txtMessage
        '
        Me.txtMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(150, 158)
        Me.txtMessage.MaxLength = 22
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(290, 26)
        Me.txtMessage.TabIndex = 8
        '
        'lblDefReasonHdr
        '
        Me.lblDefReasonHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefReasonHdr.ForeColor = System.Drawing.Color.Black
        Me.lblDefReasonHdr.Location = New System.Drawing.Point(15, 203)
        Me.lblDefReasonHdr.Name = "lblDefReasonHdr"
        Me.lblDefReasonHdr.Size = New System.Drawing.Size(130, 26)
        Me.lblDefReasonHdr.TabIndex = 9
        Me.lblDefReasonHdr.Text = "Default Reason"
        Me.lblDefReasonHdr.Visible = False
        '
        'cboDefReason
        '
        Me.cboDefReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDefReason.FormattingEnabled = True
        Me.cboDefReason.Location = New System.Drawing.Point(150, 200)
        Me.cboDefReason.Name = "cboDefReason"
        Me.cboDefReason.Size = New System.Drawing.Size(290, 28)
        Me.cboDefReason.TabIndex = 10
        Me.cboDefReason.Visible = False
        '
        'lblWarehouse
        '
        Me.lblWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarehouse.ForeColor = System.Drawing.Color.Black
        Me.lblWarehouse.Location = New System.Drawing.Point(15, 245)
        Me.lblWarehouse.Name = "lblWarehouse"
        Me.lblWarehouse.Size = New System.Drawing.Size(130, 26)
        Me.lblWarehouse.TabIndex = 11
        Me.lblWarehouse.Text = "Warehouse"
        Me.lblWarehouse.Visible = False
        '
        'cboWarehouse
        '
        Me.cboWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWarehouse.FormattingEnabled = True
        Me.cboWarehouse.Location = New System.Drawing.Point(150, 242)
        Me.cboWarehouse.Name = "cboWarehouse"
        Me.cboWarehouse.Size = New System.Drawing.Size(120, 28)
        Me.cboWarehouse.TabIndex = 12
        Me.cboWarehouse.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(12, 318)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(280, 44)
        Me.lblMessage.TabIndex = 13
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(298, 318)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 44)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(388, 318)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 44)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'DiaZALVERIAOrderHeader
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(484, 374)
        Me.Controls.Add(Me.grpOrdHdr)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DiaZALVERIAOrderHeader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CALRODOR Express - Order Header"
        Me.grpOrdHdr.ResumeLayout(False)
        Me.grpOrdHdr.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpOrdHdr As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboOrderType As ComboBox
    Friend WithEvents lblRouteHeader As Label
    Friend WithEvents txtRoute As TextBox
    Friend WithEvents dtpShipDate As DateTimePicker
    Friend WithEvents lblPOHeader As Label
    Friend WithEvents txtPO As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMessage As TextBox
    Friend WithEvents lblDefReasonHdr As Label
    Friend WithEvents cboDefReason As ComboBox
    Friend WithEvents lblWarehouse As Label
    Friend WithEvents cboWarehouse As ComboBox
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
End Class
