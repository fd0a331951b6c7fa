<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDEPOrderView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDEPOrderView))
        Me.ssTabs = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblTotalOrder = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPieceCnt = New System.Windows.Forms.Label()
        Me.lblItemCnt = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtPO = New System.Windows.Forms.TextBox()
        Me.lblPOHeader = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtOrderType = New System.Windows.Forms.TextBox()
        Me.txtRemoteOrderNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRoute = New System.Windows.Forms.TextBox()
        Me.lblRouteHeader = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblSlsmn = New System.Windows.Forms.Label()
        Me.lblWhse = New System.Windows.Forms.Label()
        Me.lblCitySt = New System.Windows.Forms.Label()
        Me.lblAddr1 = New System.Windows.Forms.Label()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgLines = New System.Windows.Forms.DataGridView()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.ssTabs.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ssTabs
        '
        Me.ssTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ssTabs.Controls.Add(Me.TabPage2)
        Me.ssTabs.Controls.Add(Me.TabPage3)
        Me.ssTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTabs.Location = New System.Drawing.Point(12, 12)
        Me.ssTabs.Name = "ssTabs"
        Me.ssTabs.SelectedIndex = 0
        Me.ssTabs.Size = New System.Drawing.Size(760, 488)
        Me.ssTabs.TabIndex = 45
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(752, 455)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Order Header"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblTotalOrder)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.lblPieceCnt)
        Me.GroupBox4.Controls.Add(Me.lblItemCnt)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 299)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(732, 78)
        Me.GroupBox4.TabIndex = 59
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Order Totals"
        '
        'lblTotalOrder
        '
        Me.lblTotalOrder.AutoSize = True
        Me.lblTotalOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalOrder.ForeColor = System.Drawing.Color.Black
        Me.lblTotalOrder.Location = New System.Drawing.Point(490, 31)
        Me.lblTotalOrder.Name = "lblTotalOrder"
        Me.lblTotalOrder.Size = New System.Drawing.Size(14, 13)
        Me.lblTotalOrder.TabIndex = 55
        Me.lblTotalOrder.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(375, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Total Order: "
        '
        'lblPieceCnt
        '
        Me.lblPieceCnt.AutoSize = True
        Me.lblPieceCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPieceCnt.ForeColor = System.Drawing.Color.Black
        Me.lblPieceCnt.Location = New System.Drawing.Point(309, 31)
        Me.lblPieceCnt.Name = "lblPieceCnt"
        Me.lblPieceCnt.Size = New System.Drawing.Size(14, 13)
        Me.lblPieceCnt.TabIndex = 53
        Me.lblPieceCnt.Text = "0"
        '
        'lblItemCnt
        '
        Me.lblItemCnt.AutoSize = True
        Me.lblItemCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemCnt.ForeColor = System.Drawing.Color.Black
        Me.lblItemCnt.Location = New System.Drawing.Point(137, 31)
        Me.lblItemCnt.Name = "lblItemCnt"
        Me.lblItemCnt.Size = New System.Drawing.Size(14, 13)
        Me.lblItemCnt.TabIndex = 52
        Me.lblItemCnt.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(204, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 20)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Piece Count:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(35, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Item Count: "
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtPO)
        Me.GroupBox3.Controls.Add(Me.lblPOHeader)
        Me.GroupBox3.Controls.Add(Me.txtMessage)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtOrderType)
        Me.GroupBox3.Controls.Add(Me.txtRemoteOrderNo)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtRoute)
        Me.GroupBox3.Controls.Add(Me.lblRouteHeader)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 147)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(732, 146)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Order Header"
        '
        'txtPO
        '
        Me.txtPO.Enabled = False
        Me.txtPO.Location = New System.Drawing.Point(513, 94)
        Me.txtPO.Name = "txtPO"
        Me.txtPO.Size = New System.Drawing.Size(143, 26)
        Me.txtPO.TabIndex = 59
        '
        'lblPOHeader
        '
        Me.lblPOHeader.AutoSize = True
        Me.lblPOHeader.Location = New System.Drawing.Point(410, 97)
        Me.lblPOHeader.Name = "lblPOHeader"
        Me.lblPOHeader.Size = New System.Drawing.Size(91, 20)
        Me.lblPOHeader.TabIndex = 60
        Me.lblPOHeader.Text = "PO Number"
        '
        'txtMessage
        '
        Me.txtMessage.Enabled = False
        Me.txtMessage.Location = New System.Drawing.Point(25, 91)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(363, 26)
        Me.txtMessage.TabIndex = 57
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(141, 20)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Message for Order"
        '
        'txtOrderType
        '
        Me.txtOrderType.Enabled = False
        Me.txtOrderType.Location = New System.Drawing.Point(513, 23)
        Me.txtOrderType.Name = "txtOrderType"
        Me.txtOrderType.Size = New System.Drawing.Size(143, 26)
        Me.txtOrderType.TabIndex = 56
        '
        'txtRemoteOrderNo
        '
        Me.txtRemoteOrderNo.Enabled = False
        Me.txtRemoteOrderNo.Location = New System.Drawing.Point(192, 23)
        Me.txtRemoteOrderNo.Name = "txtRemoteOrderNo"
        Me.txtRemoteOrderNo.Size = New System.Drawing.Size(52, 26)
        Me.txtRemoteOrderNo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 20)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Internal Sequence #"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(410, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 20)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Order Type"
        '
        'txtRoute
        '
        Me.txtRoute.Enabled = False
        Me.txtRoute.Location = New System.Drawing.Point(513, 59)
        Me.txtRoute.Name = "txtRoute"
        Me.txtRoute.Size = New System.Drawing.Size(143, 26)
        Me.txtRoute.TabIndex = 5
        '
        'lblRouteHeader
        '
        Me.lblRouteHeader.AutoSize = True
        Me.lblRouteHeader.Location = New System.Drawing.Point(410, 62)
        Me.lblRouteHeader.Name = "lblRouteHeader"
        Me.lblRouteHeader.Size = New System.Drawing.Size(53, 20)
        Me.lblRouteHeader.TabIndex = 53
        Me.lblRouteHeader.Text = "Route"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSlsmn)
        Me.GroupBox2.Controls.Add(Me.lblWhse)
        Me.GroupBox2.Controls.Add(Me.lblCitySt)
        Me.GroupBox2.Controls.Add(Me.lblAddr1)
        Me.GroupBox2.Controls.Add(Me.lblCustomer)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(732, 126)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Customer Details"
        '
        'lblSlsmn
        '
        Me.lblSlsmn.AutoSize = True
        Me.lblSlsmn.Location = New System.Drawing.Point(410, 69)
        Me.lblSlsmn.Name = "lblSlsmn"
        Me.lblSlsmn.Size = New System.Drawing.Size(140, 20)
        Me.lblSlsmn.TabIndex = 52
        Me.lblSlsmn.Text = "Default Salesman:"
        Me.lblSlsmn.Visible = False
        '
        'lblWhse
        '
        Me.lblWhse.AutoSize = True
        Me.lblWhse.Location = New System.Drawing.Point(410, 39)
        Me.lblWhse.Name = "lblWhse"
        Me.lblWhse.Size = New System.Drawing.Size(151, 20)
        Me.lblWhse.TabIndex = 51
        Me.lblWhse.Text = "Default Warehouse:"
        Me.lblWhse.Visible = False
        '
        'lblCitySt
        '
        Me.lblCitySt.AutoSize = True
        Me.lblCitySt.Location = New System.Drawing.Point(31, 89)
        Me.lblCitySt.Name = "lblCitySt"
        Me.lblCitySt.Size = New System.Drawing.Size(86, 20)
        Me.lblCitySt.TabIndex = 50
        Me.lblCitySt.Text = "City, State:"
        '
        'lblAddr1
        '
        Me.lblAddr1.AutoSize = True
        Me.lblAddr1.Location = New System.Drawing.Point(31, 69)
        Me.lblAddr1.Name = "lblAddr1"
        Me.lblAddr1.Size = New System.Drawing.Size(72, 20)
        Me.lblAddr1.TabIndex = 49
        Me.lblAddr1.Text = "Address:"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(31, 39)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(192, 20)
        Me.lblCustomer.TabIndex = 48
        Me.lblCustomer.Text = "Customer Number : Name"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgLines)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(752, 455)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Item Lines"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgLines
        '
        Me.dgLines.AllowUserToAddRows = False
        Me.dgLines.AllowUserToDeleteRows = False
        Me.dgLines.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgLines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLines.Location = New System.Drawing.Point(5, 12)
        Me.dgLines.Name = "dgLines"
        Me.dgLines.ReadOnly = True
        Me.dgLines.RowHeadersVisible = False
        Me.dgLines.Size = New System.Drawing.Size(735, 424)
        Me.dgLines.TabIndex = 10
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoEllipsis = True
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(19, 506)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(663, 47)
        Me.lblMessage.TabIndex = 44
        Me.lblMessage.Text = "..."
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(688, 506)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(84, 44)
        Me.btnExit.TabIndex = 43
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmDEPOrderView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.ssTabs)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnExit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDEPOrderView"
        Me.Text = "CALRODOR Express - Order View"
        Me.ssTabs.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ssTabs As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lblPieceCnt As Label
    Friend WithEvents lblItemCnt As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtPO As TextBox
    Friend WithEvents lblPOHeader As Label
    Friend WithEvents txtMessage As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtOrderType As TextBox
    Friend WithEvents txtRemoteOrderNo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRoute As TextBox
    Friend WithEvents lblRouteHeader As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblSlsmn As Label
    Friend WithEvents lblWhse As Label
    Friend WithEvents lblCitySt As Label
    Friend WithEvents lblAddr1 As Label
    Friend WithEvents lblCustomer As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents dgLines As DataGridView
    Friend WithEvents lblMessage As Label
    Friend WithEvents btnExit As Button
    Friend WithEvents lblTotalOrder As Label
    Friend WithEvents Label4 As Label
End Class
