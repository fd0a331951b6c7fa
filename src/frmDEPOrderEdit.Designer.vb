Partial Class frmDEPOrderEdit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCustNo = New System.Windows.Forms.TextBox()
        Me.cboCustomer = New System.Windows.Forms.ComboBox()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.btnCustSearch = New System.Windows.Forms.Button()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.lblAddr1 = New System.Windows.Forms.Label()
        Me.lblCitySt = New System.Windows.Forms.Label()
        Me.grpAccounting = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtARBalance = New System.Windows.Forms.TextBox()
        Me.lblLastPayment = New System.Windows.Forms.Label()
        Me.txtLastPayAmt = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grpOrdHdr = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboOrderType = New System.Windows.Forms.ComboBox()
        Me.lblRouteHeader = New System.Windows.Forms.Label()
        Me.txtRoute = New System.Windows.Forms.TextBox()
        Me.dtpShipDate = New System.Windows.Forms.DateTimePicker()
        Me.lblPOHeader = New System.Windows.Forms.Label()
        Me.txtPO = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRemoteOrderNo = New System.Windows.Forms.TextBox()
        Me.chkExportOrder = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.cboUnit = New System.Windows.Forms.ComboBox()
        Me.lblWarehouse = New System.Windows.Forms.Label()
        Me.cboWarehouse = New System.Windows.Forms.ComboBox()
        Me.lblDefReasonHdr = New System.Windows.Forms.Label()
        Me.cboDefReason = New System.Windows.Forms.ComboBox()
        Me.grpItemLines = New System.Windows.Forms.GroupBox()
        Me.grpItemEntry = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtItemNo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboItemUnit = New System.Windows.Forms.ComboBox()
        Me.chkQtyEntry = New System.Windows.Forms.CheckBox()
        Me.btnItemSearch = New System.Windows.Forms.Button()
        Me.btn10Key = New System.Windows.Forms.Button()
        Me.Chk10KeyTL = New System.Windows.Forms.CheckBox()
        Me.LblQOH = New System.Windows.Forms.Label()
        Me.LblQty = New System.Windows.Forms.Label()
        Me.lblItemDescription = New System.Windows.Forms.Label()
        Me.lblRtlPakDesc = New System.Windows.Forms.Label()
        Me.grpLines = New System.Windows.Forms.GroupBox()
        Me.btnScannerDump = New System.Windows.Forms.Button()
        Me.btnScannerClear = New System.Windows.Forms.Button()
        Me.chkAudio = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CboAudioMode = New System.Windows.Forms.ComboBox()
        Me.btnLineDel = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboSortLinesBy = New System.Windows.Forms.ComboBox()
        Me.chkSortDesc = New System.Windows.Forms.CheckBox()
        Me.chkShowAllCol = New System.Windows.Forms.CheckBox()
        Me.dgLines = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblItemCnt = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblPieceCnt = New System.Windows.Forms.Label()
        Me.lblProblemItems = New System.Windows.Forms.Label()
        Me.lblOrdTot = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grpDC = New System.Windows.Forms.GroupBox()
        Me.lblDCSite = New System.Windows.Forms.Label()
        Me.lblDCUser = New System.Windows.Forms.Label()
        Me.btnDC = New System.Windows.Forms.Button()
        Me.grpCompany = New System.Windows.Forms.GroupBox()
        Me.lblCompanySite = New System.Windows.Forms.Label()
        Me.btnPortal = New System.Windows.Forms.Button()
        Me.grpCompanyEmail = New System.Windows.Forms.GroupBox()
        Me.lblCompanyEmail = New System.Windows.Forms.Label()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.grpInfobate = New System.Windows.Forms.GroupBox()
        Me.lblInfobateLink = New System.Windows.Forms.Label()
        Me.btnInfobate = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgDO = New System.Windows.Forms.DataGridView()
        Me.btnDORefresh = New System.Windows.Forms.Button()
        Me.btnHotList = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.grpHistory = New System.Windows.Forms.GroupBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.btnShowCat = New System.Windows.Forms.Button()
        Me.lblCatCnt = New System.Windows.Forms.Label()
        Me.btnShowSC = New System.Windows.Forms.Button()
        Me.lblSCCnt = New System.Windows.Forms.Label()
        Me.btnShowPC = New System.Windows.Forms.Button()
        Me.lblPCCnt = New System.Windows.Forms.Label()
        Me.btnShowPH = New System.Windows.Forms.Button()
        Me.lblPHcnt = New System.Windows.Forms.Label()
        Me.lblHistoryFilter = New System.Windows.Forms.Label()
        Me.cboCategories = New System.Windows.Forms.ComboBox()
        Me.cboClass = New System.Windows.Forms.ComboBox()
        Me.chkSortByNum = New System.Windows.Forms.CheckBox()
        Me.btnProductSearch = New System.Windows.Forms.Button()
        Me.btnPHWhite = New System.Windows.Forms.Button()
        Me.btnPHPink = New System.Windows.Forms.Button()
        Me.btnPHYellow = New System.Windows.Forms.Button()
        Me.btnPHGreen = New System.Windows.Forms.Button()
        Me.btnPHTan = New System.Windows.Forms.Button()
        Me.btnPHBlue = New System.Windows.Forms.Button()
        Me.btnPHGray = New System.Windows.Forms.Button()
        Me.btnPHOrange = New System.Windows.Forms.Button()
        Me.btnPHPurple = New System.Windows.Forms.Button()
        Me.btnCustHistory = New System.Windows.Forms.Button()
        Me.chkUseNewCustHist = New System.Windows.Forms.CheckBox()
        Me.btnHistory = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboPrintFormat = New System.Windows.Forms.ComboBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnLabels = New System.Windows.Forms.Button()
        Me.BtnCatalog = New System.Windows.Forms.Button()
        Me.btnVoids = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSaveAsTemplate = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblBattery = New System.Windows.Forms.Label()
        Me.picAutoSave = New System.Windows.Forms.PictureBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.mnuLineGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.grpAccounting.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpOrdHdr.SuspendLayout()
        Me.grpItemLines.SuspendLayout()
        Me.grpItemEntry.SuspendLayout()
        Me.grpLines.SuspendLayout()
        CType(Me.dgLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.grpDC.SuspendLayout()
        Me.grpCompany.SuspendLayout()
        Me.grpCompanyEmail.SuspendLayout()
        Me.grpInfobate.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgDO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.grpHistory.SuspendLayout()
        CType(Me.picAutoSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuLineGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCustNo)
        Me.GroupBox1.Controls.Add(Me.cboCustomer)
        Me.GroupBox1.Controls.Add(Me.chkShowAll)
        Me.GroupBox1.Controls.Add(Me.btnCustSearch)
        Me.GroupBox1.Controls.Add(Me.lblCustomer)
        Me.GroupBox1.Controls.Add(Me.lblAddr1)
        Me.GroupBox1.Controls.Add(Me.lblCitySt)
        Me.GroupBox1.Controls.Add(Me.grpAccounting)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Green
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1008, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Customer Details"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 38)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Customer Number"
        '
        'txtCustNo
        '
        Me.txtCustNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtCustNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustNo.Location = New System.Drawing.Point(80, 28)
        Me.txtCustNo.Name = "txtCustNo"
        Me.txtCustNo.Size = New System.Drawing.Size(96, 38)
        Me.txtCustNo.TabIndex = 1
        '
        'cboCustomer
        '
        Me.cboCustomer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomer.DropDownWidth = 600
        Me.cboCustomer.Font = New System.Drawing.Font("Courier New", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCustomer.FormattingEnabled = True
        Me.cboCustomer.Location = New System.Drawing.Point(182, 32)
        Me.cboCustomer.Name = "cboCustomer"
        Me.cboCustomer.Size = New System.Drawing.Size(430, 29)
        Me.cboCustomer.TabIndex = 2
        '
        'chkShowAll
        '
        Me.chkShowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowAll.Location = New System.Drawing.Point(618, 26)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(82, 40)
        Me.chkShowAll.TabIndex = 3
        Me.chkShowAll.Text = "Show All Customers"
        Me.chkShowAll.UseVisualStyleBackColor = True
        '
        'btnCustSearch
        '
        Me.btnCustSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCustSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustSearch.Location = New System.Drawing.Point(704, 26)
        Me.btnCustSearch.Name = "btnCustSearch"
        Me.btnCustSearch.Size = New System.Drawing.Size(80, 40)
        Me.btnCustSearch.TabIndex = 4
        Me.btnCustSearch.Text = "Search"
        Me.btnCustSearch.UseVisualStyleBackColor = True
        '
        'lblCustomer
        '
        Me.lblCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCustomer.Location = New System.Drawing.Point(8, 72)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(330, 20)
        Me.lblCustomer.TabIndex = 5
        Me.lblCustomer.Text = "..."
        '
        'lblAddr1
        '
        Me.lblAddr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddr1.Location = New System.Drawing.Point(342, 72)
        Me.lblAddr1.Name = "lblAddr1"
        Me.lblAddr1.Size = New System.Drawing.Size(240, 20)
        Me.lblAddr1.TabIndex = 6
        Me.lblAddr1.Text = "Address:"
        '
        'lblCitySt
        '
        Me.lblCitySt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCitySt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCitySt.Location = New System.Drawing.Point(586, 72)
        Me.lblCitySt.Name = "lblCitySt"
        Me.lblCitySt.Size = New System.Drawing.Size(198, 20)
        Me.lblCitySt.TabIndex = 7
        Me.lblCitySt.Text = "City, State:"
        '
        'grpAccounting
        '
        Me.grpAccounting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAccounting.Controls.Add(Me.Label12)
        Me.grpAccounting.Controls.Add(Me.txtARBalance)
        Me.grpAccounting.Controls.Add(Me.lblLastPayment)
        Me.grpAccounting.Controls.Add(Me.txtLastPayAmt)
        Me.grpAccounting.Enabled = False
        Me.grpAccounting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAccounting.Location = New System.Drawing.Point(790, 10)
        Me.grpAccounting.Name = "grpAccounting"
        Me.grpAccounting.Size = New System.Drawing.Size(210, 84)
        Me.grpAccounting.TabIndex = 8
        Me.grpAccounting.TabStop = False
        Me.grpAccounting.Text = "Accounting"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 17)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "A/R Balance:"
        '
        'txtARBalance
        '
        Me.txtARBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtARBalance.Location = New System.Drawing.Point(92, 19)
        Me.txtARBalance.Name = "txtARBalance"
        Me.txtARBalance.ReadOnly = True
        Me.txtARBalance.Size = New System.Drawing.Size(110, 20)
        Me.txtARBalance.TabIndex = 1
        Me.txtARBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLastPayment
        '
        Me.lblLastPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastPayment.Location = New System.Drawing.Point(6, 46)
        Me.lblLastPayment.Name = "lblLastPayment"
        Me.lblLastPayment.Size = New System.Drawing.Size(84, 32)
        Me.lblLastPayment.TabIndex = 2
        Me.lblLastPayment.Text = "Last Payment:"
        '
        'txtLastPayAmt
        '
        Me.txtLastPayAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastPayAmt.Location = New System.Drawing.Point(92, 50)
        Me.txtLastPayAmt.Name = "txtLastPayAmt"
        Me.txtLastPayAmt.ReadOnly = True
        Me.txtLastPayAmt.Size = New System.Drawing.Size(110, 20)
        Me.txtLastPayAmt.TabIndex = 3
        Me.txtLastPayAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(8, 108)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1008, 500)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grpOrdHdr)
        Me.TabPage1.Controls.Add(Me.grpItemLines)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1000, 470)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Order Entry"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grpOrdHdr
        '
        Me.grpOrdHdr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOrdHdr.Controls.Add(Me.Label2)
        Me.grpOrdHdr.Controls.Add(Me.cboOrderType)
        Me.grpOrdHdr.Controls.Add(Me.lblRouteHeader)
        Me.grpOrdHdr.Controls.Add(Me.txtRoute)
        Me.grpOrdHdr.Controls.Add(Me.dtpShipDate)
        Me.grpOrdHdr.Controls.Add(Me.lblPOHeader)
        Me.grpOrdHdr.Controls.Add(Me.txtPO)
        Me.grpOrdHdr.Controls.Add(Me.Label1)
        Me.grpOrdHdr.Controls.Add(Me.txtRemoteOrderNo)
        Me.grpOrdHdr.Controls.Add(Me.chkExportOrder)
        Me.grpOrdHdr.Controls.Add(Me.Label5)
        Me.grpOrdHdr.Controls.Add(Me.txtMessage)
        Me.grpOrdHdr.Controls.Add(Me.lblUnit)
        Me.grpOrdHdr.Controls.Add(Me.cboUnit)
        Me.grpOrdHdr.Controls.Add(Me.lblWarehouse)
        Me.grpOrdHdr.Controls.Add(Me.cboWarehouse)
        Me.grpOrdHdr.Controls.Add(Me.lblDefReasonHdr)
        Me.grpOrdHdr.Controls.Add(Me.cboDefReason)
        Me.grpOrdHdr.Enabled = False
        Me.grpOrdHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOrdHdr.Location = New System.Drawing.Point(6, 2)
        Me.grpOrdHdr.Name = "grpOrdHdr"
        Me.grpOrdHdr.Size = New System.Drawing.Size(988, 86)
        Me.grpOrdHdr.TabIndex = 0
        Me.grpOrdHdr.TabStop = False
        Me.grpOrdHdr.Text = "Order Header"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Order Type"
        '
        'cboOrderType
        '
        Me.cboOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrderType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrderType.FormattingEnabled = True
        Me.cboOrderType.Location = New System.Drawing.Point(82, 20)
        Me.cboOrderType.Name = "cboOrderType"
        Me.cboOrderType.Size = New System.Drawing.Size(150, 23)
        Me.cboOrderType.TabIndex = 1
        '
        'lblRouteHeader
        '
        Me.lblRouteHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRouteHeader.Location = New System.Drawing.Point(242, 23)
        Me.lblRouteHeader.Name = "lblRouteHeader"
        Me.lblRouteHeader.Size = New System.Drawing.Size(68, 17)
        Me.lblRouteHeader.TabIndex = 2
        Me.lblRouteHeader.Text = "Route"
        '
        'txtRoute
        '
        Me.txtRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoute.Location = New System.Drawing.Point(312, 20)
        Me.txtRoute.Name = "txtRoute"
        Me.txtRoute.Size = New System.Drawing.Size(100, 21)
        Me.txtRoute.TabIndex = 3
        '
        'dtpShipDate
        '
        Me.dtpShipDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpShipDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpShipDate.Location = New System.Drawing.Point(312, 20)
        Me.dtpShipDate.Name = "dtpShipDate"
        Me.dtpShipDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpShipDate.TabIndex = 4
        Me.dtpShipDate.Visible = False
        '
        'lblPOHeader
        '
        Me.lblPOHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPOHeader.Location = New System.Drawing.Point(442, 23)
        Me.lblPOHeader.Name = "lblPOHeader"
        Me.lblPOHeader.Size = New System.Drawing.Size(72, 17)
        Me.lblPOHeader.TabIndex = 5
        Me.lblPOHeader.Text = "PO Number"
        '
        'txtPO
        '
        Me.txtPO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPO.Location = New System.Drawing.Point(516, 20)
        Me.txtPO.Name = "txtPO"
        Me.txtPO.Size = New System.Drawing.Size(200, 21)
        Me.txtPO.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(726, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Internal #"
        '
        'txtRemoteOrderNo
        '
        Me.txtRemoteOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemoteOrderNo.Location = New System.Drawing.Point(798, 20)
        Me.txtRemoteOrderNo.Name = "txtRemoteOrderNo"
        Me.txtRemoteOrderNo.ReadOnly = True
        Me.txtRemoteOrderNo.Size = New System.Drawing.Size(70, 21)
        Me.txtRemoteOrderNo.TabIndex = 8
        Me.txtRemoteOrderNo.TabStop = False
        '
        'chkExportOrder
        '
        Me.chkExportOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkExportOrder.Checked = True
        Me.chkExportOrder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExportOrder.Location = New System.Drawing.Point(876, 18)
        Me.chkExportOrder.Name = "chkExportOrder"
        Me.chkExportOrder.Size = New System.Drawing.Size(106, 26)
        Me.chkExportOrder.TabIndex = 9
        Me.chkExportOrder.Text = "Ready to Export"
        Me.chkExportOrder.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Message"
        '
        'txtMessage
        '
        Me.txtMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(82, 52)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(330, 21)
        Me.txtMessage.TabIndex = 11
        '
        'lblUnit
        '
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(422, 55)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(40, 17)
        Me.lblUnit.TabIndex = 12
        Me.lblUnit.Text = "Unit"
        '
        'cboUnit
        '
        Me.cboUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnit.FormattingEnabled = True
        Me.cboUnit.Location = New System.Drawing.Point(464, 52)
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(110, 23)
        Me.cboUnit.TabIndex = 13
        '
        'lblWarehouse
        '
        Me.lblWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarehouse.Location = New System.Drawing.Point(584, 55)
        Me.lblWarehouse.Name = "lblWarehouse"
        Me.lblWarehouse.Size = New System.Drawing.Size(72, 17)
        Me.lblWarehouse.TabIndex = 14
        Me.lblWarehouse.Text = "Warehouse"
        '
        'cboWarehouse
        '
        Me.cboWarehouse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWarehouse.FormattingEnabled = True
        Me.cboWarehouse.Location = New System.Drawing.Point(658, 52)
        Me.cboWarehouse.Name = "cboWarehouse"
        Me.cboWarehouse.Size = New System.Drawing.Size(90, 23)
        Me.cboWarehouse.TabIndex = 15
        '
        'lblDefReasonHdr
        '
        Me.lblDefReasonHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefReasonHdr.Location = New System.Drawing.Point(756, 55)
        Me.lblDefReasonHdr.Name = "lblDefReasonHdr"
        Me.lblDefReasonHdr.Size = New System.Drawing.Size(70, 17)
        Me.lblDefReasonHdr.TabIndex = 16
        Me.lblDefReasonHdr.Text = "Def. Reason"
        Me.lblDefReasonHdr.Visible = False
        '
        'cboDefReason
        '
        Me.cboDefReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDefReason.FormattingEnabled = True
        Me.cboDefReason.Location = New System.Drawing.Point(828, 52)
        Me.cboDefReason.Name = "cboDefReason"
        Me.cboDefReason.Size = New System.Drawing.Size(152, 23)
        Me.cboDefReason.TabIndex = 17
        Me.cboDefReason.Visible = False
        '
        'grpItemLines
        '
        Me.grpItemLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpItemLines.BackColor = System.Drawing.SystemColors.Control
        Me.grpItemLines.Controls.Add(Me.grpItemEntry)
        Me.grpItemLines.Controls.Add(Me.grpLines)
        Me.grpItemLines.Controls.Add(Me.GroupBox2)
        Me.grpItemLines.Controls.Add(Me.lblOrdTot)
        Me.grpItemLines.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpItemLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpItemLines.ForeColor = System.Drawing.Color.Blue
        Me.grpItemLines.Location = New System.Drawing.Point(6, 92)
        Me.grpItemLines.Name = "grpItemLines"
        Me.grpItemLines.Size = New System.Drawing.Size(988, 372)
        Me.grpItemLines.TabIndex = 1
        Me.grpItemLines.TabStop = False
        Me.grpItemLines.Text = "Item Lines"
        '
        'grpItemEntry
        '
        Me.grpItemEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpItemEntry.Controls.Add(Me.Label6)
        Me.grpItemEntry.Controls.Add(Me.txtItemNo)
        Me.grpItemEntry.Controls.Add(Me.Label7)
        Me.grpItemEntry.Controls.Add(Me.txtQty)
        Me.grpItemEntry.Controls.Add(Me.Label4)
        Me.grpItemEntry.Controls.Add(Me.cboItemUnit)
        Me.grpItemEntry.Controls.Add(Me.chkQtyEntry)
        Me.grpItemEntry.Controls.Add(Me.btnItemSearch)
        Me.grpItemEntry.Controls.Add(Me.btn10Key)
        Me.grpItemEntry.Controls.Add(Me.Chk10KeyTL)
        Me.grpItemEntry.Controls.Add(Me.LblQOH)
        Me.grpItemEntry.Controls.Add(Me.LblQty)
        Me.grpItemEntry.Controls.Add(Me.lblItemDescription)
        Me.grpItemEntry.Controls.Add(Me.lblRtlPakDesc)
        Me.grpItemEntry.Enabled = False
        Me.grpItemEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpItemEntry.Location = New System.Drawing.Point(8, 22)
        Me.grpItemEntry.Name = "grpItemEntry"
        Me.grpItemEntry.Size = New System.Drawing.Size(972, 92)
        Me.grpItemEntry.TabIndex = 0
        Me.grpItemEntry.TabStop = False
        Me.grpItemEntry.Text = "Order Entry (enter on Qty to add line)"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Item# or UPC#"
        '
        'txtItemNo
        '
        Me.txtItemNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemNo.Location = New System.Drawing.Point(10, 40)
        Me.txtItemNo.Name = "txtItemNo"
        Me.txtItemNo.Size = New System.Drawing.Size(180, 26)
        Me.txtItemNo.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(196, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Qty"
        '
        'txtQty
        '
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.Location = New System.Drawing.Point(196, 40)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(70, 26)
        Me.txtQty.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(272, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Unit"
        '
        'cboItemUnit
        '
        Me.cboItemUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItemUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItemUnit.FormattingEnabled = True
        Me.cboItemUnit.Location = New System.Drawing.Point(272, 40)
        Me.cboItemUnit.Name = "cboItemUnit"
        Me.cboItemUnit.Size = New System.Drawing.Size(110, 28)
        Me.cboItemUnit.TabIndex = 5
        '
        'chkQtyEntry
        '
        Me.chkQtyEntry.Checked = True
        Me.chkQtyEntry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQtyEntry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQtyEntry.Location = New System.Drawing.Point(390, 42)
        Me.chkQtyEntry.Name = "chkQtyEntry"
        Me.chkQtyEntry.Size = New System.Drawing.Size(96, 24)
        Me.chkQtyEntry.TabIndex = 6
        Me.chkQtyEntry.Text = "Qty Entry"
        Me.chkQtyEntry.UseVisualStyleBackColor = True
        '
        'btnItemSearch
        '
        Me.btnItemSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItemSearch.Location = New System.Drawing.Point(490, 30)
        Me.btnItemSearch.Name = "btnItemSearch"
        Me.btnItemSearch.Size = New System.Drawing.Size(110, 40)
        Me.btnItemSearch.TabIndex = 7
        Me.btnItemSearch.Text = "Sea&rch Items"
        Me.btnItemSearch.UseVisualStyleBackColor = True
        '
        'btn10Key
        '
        Me.btn10Key.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10Key.Location = New System.Drawing.Point(606, 30)
        Me.btn10Key.Name = "btn10Key"
        Me.btn10Key.Size = New System.Drawing.Size(110, 40)
        Me.btn10Key.TabIndex = 8
        Me.btn10Key.Text = "10-Key Entry"
        Me.btn10Key.UseVisualStyleBackColor = True
        '
        'Chk10KeyTL
        '
        Me.Chk10KeyTL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk10KeyTL.Location = New System.Drawing.Point(722, 38)
        Me.Chk10KeyTL.Name = "Chk10KeyTL"
        Me.Chk10KeyTL.Size = New System.Drawing.Size(112, 24)
        Me.Chk10KeyTL.TabIndex = 9
        Me.Chk10KeyTL.Text = "10-Key Top Left"
        Me.Chk10KeyTL.UseVisualStyleBackColor = True
        '
        'LblQOH
        '
        Me.LblQOH.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblQOH.ForeColor = System.Drawing.Color.Red
        Me.LblQOH.Location = New System.Drawing.Point(840, 22)
        Me.LblQOH.Name = "LblQOH"
        Me.LblQOH.Size = New System.Drawing.Size(124, 17)
        Me.LblQOH.TabIndex = 10
        Me.LblQOH.Text = "QOH: -"
        '
        'LblQty
        '
        Me.LblQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblQty.ForeColor = System.Drawing.Color.Red
        Me.LblQty.Location = New System.Drawing.Point(840, 42)
        Me.LblQty.Name = "LblQty"
        Me.LblQty.Size = New System.Drawing.Size(124, 17)
        Me.LblQty.TabIndex = 11
        Me.LblQty.Text = "QTY: -"
        '
        'lblItemDescription
        '
        Me.lblItemDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemDescription.ForeColor = System.Drawing.Color.Red
        Me.lblItemDescription.Location = New System.Drawing.Point(10, 70)
        Me.lblItemDescription.Name = "lblItemDescription"
        Me.lblItemDescription.Size = New System.Drawing.Size(480, 18)
        Me.lblItemDescription.TabIndex = 12
        Me.lblItemDescription.Text = "..."
        '
        'lblRtlPakDesc
        '
        Me.lblRtlPakDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRtlPakDesc.ForeColor = System.Drawing.Color.Red
        Me.lblRtlPakDesc.Location = New System.Drawing.Point(500, 70)
        Me.lblRtlPakDesc.Name = "lblRtlPakDesc"
        Me.lblRtlPakDesc.Size = New System.Drawing.Size(330, 18)
        Me.lblRtlPakDesc.TabIndex = 13
        Me.lblRtlPakDesc.Text = "..."
        '
        'grpLines
        '
        Me.grpLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLines.Controls.Add(Me.btnScannerDump)
        Me.grpLines.Controls.Add(Me.btnScannerClear)
        Me.grpLines.Controls.Add(Me.chkAudio)
        Me.grpLines.Controls.Add(Me.Label13)
        Me.grpLines.Controls.Add(Me.CboAudioMode)
        Me.grpLines.Controls.Add(Me.btnLineDel)
        Me.grpLines.Controls.Add(Me.Label11)
        Me.grpLines.Controls.Add(Me.cboSortLinesBy)
        Me.grpLines.Controls.Add(Me.chkSortDesc)
        Me.grpLines.Controls.Add(Me.chkShowAllCol)
        Me.grpLines.Controls.Add(Me.dgLines)
        Me.grpLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLines.Location = New System.Drawing.Point(8, 118)
        Me.grpLines.Name = "grpLines"
        Me.grpLines.Size = New System.Drawing.Size(972, 196)
        Me.grpLines.TabIndex = 1
        Me.grpLines.TabStop = False
        '
        'btnScannerDump
        '
        Me.btnScannerDump.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScannerDump.Location = New System.Drawing.Point(8, 14)
        Me.btnScannerDump.Name = "btnScannerDump"
        Me.btnScannerDump.Size = New System.Drawing.Size(120, 36)
        Me.btnScannerDump.TabIndex = 0
        Me.btnScannerDump.Text = "&Load From Scanner"
        Me.btnScannerDump.UseVisualStyleBackColor = True
        Me.btnScannerDump.Visible = False
        '
        'btnScannerClear
        '
        Me.btnScannerClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScannerClear.Location = New System.Drawing.Point(8, 54)
        Me.btnScannerClear.Name = "btnScannerClear"
        Me.btnScannerClear.Size = New System.Drawing.Size(120, 36)
        Me.btnScannerClear.TabIndex = 1
        Me.btnScannerClear.Text = "&Clear Scanner"
        Me.btnScannerClear.UseVisualStyleBackColor = True
        Me.btnScannerClear.Visible = False
        '
        'chkAudio
        '
        Me.chkAudio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAudio.Location = New System.Drawing.Point(8, 94)
        Me.chkAudio.Name = "chkAudio"
        Me.chkAudio.Size = New System.Drawing.Size(124, 22)
        Me.chkAudio.TabIndex = 2
        Me.chkAudio.Text = "Audio Feedback"
        Me.chkAudio.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 116)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 15)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Audio Mode"
        '
        'CboAudioMode
        '
        Me.CboAudioMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAudioMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAudioMode.FormattingEnabled = True
        Me.CboAudioMode.Items.AddRange(New Object() {"Wait to Complete", "Background", "Background Loop"})
        Me.CboAudioMode.Location = New System.Drawing.Point(8, 132)
        Me.CboAudioMode.Name = "CboAudioMode"
        Me.CboAudioMode.Size = New System.Drawing.Size(120, 21)
        Me.CboAudioMode.TabIndex = 4
        '
        'btnLineDel
        '
        Me.btnLineDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLineDel.BackColor = System.Drawing.Color.Maroon
        Me.btnLineDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLineDel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnLineDel.Location = New System.Drawing.Point(8, 156)
        Me.btnLineDel.Name = "btnLineDel"
        Me.btnLineDel.Size = New System.Drawing.Size(120, 36)
        Me.btnLineDel.TabIndex = 5
        Me.btnLineDel.Text = "Delete Line"
        Me.btnLineDel.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(136, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 17)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Sort Grid By"
        '
        'cboSortLinesBy
        '
        Me.cboSortLinesBy.BackColor = System.Drawing.Color.White
        Me.cboSortLinesBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortLinesBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSortLinesBy.FormattingEnabled = True
        Me.cboSortLinesBy.Location = New System.Drawing.Point(230, 14)
        Me.cboSortLinesBy.Name = "cboSortLinesBy"
        Me.cboSortLinesBy.Size = New System.Drawing.Size(160, 28)
        Me.cboSortLinesBy.TabIndex = 7
        '
        'chkSortDesc
        '
        Me.chkSortDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSortDesc.Location = New System.Drawing.Point(400, 17)
        Me.chkSortDesc.Name = "chkSortDesc"
        Me.chkSortDesc.Size = New System.Drawing.Size(100, 22)
        Me.chkSortDesc.TabIndex = 8
        Me.chkSortDesc.Text = "Descending"
        Me.chkSortDesc.UseVisualStyleBackColor = True
        '
        'chkShowAllCol
        '
        Me.chkShowAllCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowAllCol.Location = New System.Drawing.Point(510, 17)
        Me.chkShowAllCol.Name = "chkShowAllCol"
        Me.chkShowAllCol.Size = New System.Drawing.Size(110, 22)
        Me.chkShowAllCol.TabIndex = 9
        Me.chkShowAllCol.Text = "All Columns"
        Me.chkShowAllCol.UseVisualStyleBackColor = True
        '
        'dgLines
        '
        Me.dgLines.AllowUserToAddRows = False
        Me.dgLines.AllowUserToDeleteRows = False
        Me.dgLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgLines.Location = New System.Drawing.Point(136, 48)
        Me.dgLines.MultiSelect = False
        Me.dgLines.Name = "dgLines"
        Me.dgLines.ReadOnly = True
        Me.dgLines.RowHeadersVisible = False
        Me.dgLines.RowTemplate.Height = 32
        Me.dgLines.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLines.Size = New System.Drawing.Size(830, 142)
        Me.dgLines.TabIndex = 10
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblItemCnt)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lblPieceCnt)
        Me.GroupBox2.Controls.Add(Me.lblProblemItems)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 316)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(760, 50)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Order Totals"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Item Count: "
        '
        'lblItemCnt
        '
        Me.lblItemCnt.AutoSize = True
        Me.lblItemCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemCnt.ForeColor = System.Drawing.Color.Black
        Me.lblItemCnt.Location = New System.Drawing.Point(114, 22)
        Me.lblItemCnt.Name = "lblItemCnt"
        Me.lblItemCnt.Size = New System.Drawing.Size(19, 20)
        Me.lblItemCnt.TabIndex = 1
        Me.lblItemCnt.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(170, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 20)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Piece Count:"
        '
        'lblPieceCnt
        '
        Me.lblPieceCnt.AutoSize = True
        Me.lblPieceCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPieceCnt.ForeColor = System.Drawing.Color.Black
        Me.lblPieceCnt.Location = New System.Drawing.Point(276, 22)
        Me.lblPieceCnt.Name = "lblPieceCnt"
        Me.lblPieceCnt.Size = New System.Drawing.Size(19, 20)
        Me.lblPieceCnt.TabIndex = 3
        Me.lblPieceCnt.Text = "0"
        '
        'lblProblemItems
        '
        Me.lblProblemItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProblemItems.BackColor = System.Drawing.Color.Maroon
        Me.lblProblemItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProblemItems.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblProblemItems.Location = New System.Drawing.Point(604, 14)
        Me.lblProblemItems.Name = "lblProblemItems"
        Me.lblProblemItems.Size = New System.Drawing.Size(150, 28)
        Me.lblProblemItems.TabIndex = 4
        Me.lblProblemItems.Text = "Lines without Pricing: "
        Me.lblProblemItems.Visible = False
        '
        'lblOrdTot
        '
        Me.lblOrdTot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOrdTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrdTot.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOrdTot.Location = New System.Drawing.Point(776, 322)
        Me.lblOrdTot.Name = "lblOrdTot"
        Me.lblOrdTot.Size = New System.Drawing.Size(196, 36)
        Me.lblOrdTot.TabIndex = 3
        Me.lblOrdTot.Text = "0.00"
        Me.lblOrdTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grpDC)
        Me.TabPage2.Controls.Add(Me.grpCompany)
        Me.TabPage2.Controls.Add(Me.grpCompanyEmail)
        Me.TabPage2.Controls.Add(Me.grpInfobate)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1000, 470)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Company Links"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpDC
        '
        Me.grpDC.Controls.Add(Me.lblDCSite)
        Me.grpDC.Controls.Add(Me.lblDCUser)
        Me.grpDC.Controls.Add(Me.btnDC)
        Me.grpDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDC.Location = New System.Drawing.Point(6, 6)
        Me.grpDC.Name = "grpDC"
        Me.grpDC.Size = New System.Drawing.Size(490, 110)
        Me.grpDC.TabIndex = 0
        Me.grpDC.TabStop = False
        Me.grpDC.Text = "CALRODOR Connect"
        '
        'lblDCSite
        '
        Me.lblDCSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDCSite.Location = New System.Drawing.Point(10, 26)
        Me.lblDCSite.Name = "lblDCSite"
        Me.lblDCSite.Size = New System.Drawing.Size(360, 20)
        Me.lblDCSite.TabIndex = 0
        Me.lblDCSite.Text = "Site:"
        '
        'lblDCUser
        '
        Me.lblDCUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDCUser.Location = New System.Drawing.Point(10, 54)
        Me.lblDCUser.Name = "lblDCUser"
        Me.lblDCUser.Size = New System.Drawing.Size(360, 20)
        Me.lblDCUser.TabIndex = 1
        Me.lblDCUser.Text = "User:"
        '
        'btnDC
        '
        Me.btnDC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDC.Location = New System.Drawing.Point(380, 24)
        Me.btnDC.Name = "btnDC"
        Me.btnDC.Size = New System.Drawing.Size(100, 44)
        Me.btnDC.TabIndex = 2
        Me.btnDC.Text = "Open Connect"
        Me.btnDC.UseVisualStyleBackColor = True
        '
        'grpCompany
        '
        Me.grpCompany.Controls.Add(Me.lblCompanySite)
        Me.grpCompany.Controls.Add(Me.btnPortal)
        Me.grpCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCompany.Location = New System.Drawing.Point(504, 6)
        Me.grpCompany.Name = "grpCompany"
        Me.grpCompany.Size = New System.Drawing.Size(490, 110)
        Me.grpCompany.TabIndex = 1
        Me.grpCompany.TabStop = False
        Me.grpCompany.Text = "Company Website"
        '
        'lblCompanySite
        '
        Me.lblCompanySite.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanySite.Location = New System.Drawing.Point(10, 26)
        Me.lblCompanySite.Name = "lblCompanySite"
        Me.lblCompanySite.Size = New System.Drawing.Size(360, 20)
        Me.lblCompanySite.TabIndex = 0
        Me.lblCompanySite.Text = "..."
        '
        'btnPortal
        '
        Me.btnPortal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPortal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPortal.Location = New System.Drawing.Point(380, 24)
        Me.btnPortal.Name = "btnPortal"
        Me.btnPortal.Size = New System.Drawing.Size(100, 44)
        Me.btnPortal.TabIndex = 1
        Me.btnPortal.Text = "Open Website"
        Me.btnPortal.UseVisualStyleBackColor = True
        '
        'grpCompanyEmail
        '
        Me.grpCompanyEmail.Controls.Add(Me.lblCompanyEmail)
        Me.grpCompanyEmail.Controls.Add(Me.btnEmail)
        Me.grpCompanyEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCompanyEmail.Location = New System.Drawing.Point(6, 124)
        Me.grpCompanyEmail.Name = "grpCompanyEmail"
        Me.grpCompanyEmail.Size = New System.Drawing.Size(490, 110)
        Me.grpCompanyEmail.TabIndex = 2
        Me.grpCompanyEmail.TabStop = False
        Me.grpCompanyEmail.Text = "Company Email"
        '
        'lblCompanyEmail
        '
        Me.lblCompanyEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyEmail.Location = New System.Drawing.Point(10, 26)
        Me.lblCompanyEmail.Name = "lblCompanyEmail"
        Me.lblCompanyEmail.Size = New System.Drawing.Size(360, 20)
        Me.lblCompanyEmail.TabIndex = 0
        Me.lblCompanyEmail.Text = "..."
        '
        'btnEmail
        '
        Me.btnEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmail.Location = New System.Drawing.Point(380, 24)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(100, 44)
        Me.btnEmail.TabIndex = 1
        Me.btnEmail.Text = "Send Email"
        Me.btnEmail.UseVisualStyleBackColor = True
        '
        'grpInfobate
        '
        Me.grpInfobate.Controls.Add(Me.lblInfobateLink)
        Me.grpInfobate.Controls.Add(Me.btnInfobate)
        Me.grpInfobate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpInfobate.Location = New System.Drawing.Point(504, 124)
        Me.grpInfobate.Name = "grpInfobate"
        Me.grpInfobate.Size = New System.Drawing.Size(490, 110)
        Me.grpInfobate.TabIndex = 3
        Me.grpInfobate.TabStop = False
        Me.grpInfobate.Text = "Infobate"
        '
        'lblInfobateLink
        '
        Me.lblInfobateLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfobateLink.Location = New System.Drawing.Point(10, 26)
        Me.lblInfobateLink.Name = "lblInfobateLink"
        Me.lblInfobateLink.Size = New System.Drawing.Size(360, 20)
        Me.lblInfobateLink.TabIndex = 0
        Me.lblInfobateLink.Text = "..."
        '
        'btnInfobate
        '
        Me.btnInfobate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInfobate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInfobate.Location = New System.Drawing.Point(380, 24)
        Me.btnInfobate.Name = "btnInfobate"
        Me.btnInfobate.Size = New System.Drawing.Size(100, 44)
        Me.btnInfobate.TabIndex = 1
        Me.btnInfobate.Text = "Open Infobate"
        Me.btnInfobate.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgDO)
        Me.TabPage3.Controls.Add(Me.btnDORefresh)
        Me.TabPage3.Controls.Add(Me.btnHotList)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1000, 470)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "CALRODOR Office"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgDO
        '
        Me.dgDO.AllowUserToAddRows = False
        Me.dgDO.AllowUserToDeleteRows = False
        Me.dgDO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDO.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgDO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDO.Location = New System.Drawing.Point(6, 6)
        Me.dgDO.MultiSelect = False
        Me.dgDO.Name = "dgDO"
        Me.dgDO.ReadOnly = True
        Me.dgDO.RowHeadersVisible = False
        Me.dgDO.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDO.Size = New System.Drawing.Size(880, 458)
        Me.dgDO.TabIndex = 0
        '
        'btnDORefresh
        '
        Me.btnDORefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDORefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDORefresh.Location = New System.Drawing.Point(894, 6)
        Me.btnDORefresh.Name = "btnDORefresh"
        Me.btnDORefresh.Size = New System.Drawing.Size(100, 44)
        Me.btnDORefresh.TabIndex = 1
        Me.btnDORefresh.Text = "Refresh"
        Me.btnDORefresh.UseVisualStyleBackColor = True
        '
        'btnHotList
        '
        Me.btnHotList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHotList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHotList.Location = New System.Drawing.Point(894, 56)
        Me.btnHotList.Name = "btnHotList"
        Me.btnHotList.Size = New System.Drawing.Size(100, 44)
        Me.btnHotList.TabIndex = 2
        Me.btnHotList.Text = "Hot List"
        Me.btnHotList.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.grpHistory)
        Me.TabPage4.Controls.Add(Me.btnCustHistory)
        Me.TabPage4.Controls.Add(Me.chkUseNewCustHist)
        Me.TabPage4.Controls.Add(Me.btnHistory)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1000, 470)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Product Search / History"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'grpHistory
        '
        Me.grpHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpHistory.Controls.Add(Me.btnShowAll)
        Me.grpHistory.Controls.Add(Me.btnShowCat)
        Me.grpHistory.Controls.Add(Me.lblCatCnt)
        Me.grpHistory.Controls.Add(Me.btnShowSC)
        Me.grpHistory.Controls.Add(Me.lblSCCnt)
        Me.grpHistory.Controls.Add(Me.btnShowPC)
        Me.grpHistory.Controls.Add(Me.lblPCCnt)
        Me.grpHistory.Controls.Add(Me.btnShowPH)
        Me.grpHistory.Controls.Add(Me.lblPHcnt)
        Me.grpHistory.Controls.Add(Me.lblHistoryFilter)
        Me.grpHistory.Controls.Add(Me.cboCategories)
        Me.grpHistory.Controls.Add(Me.cboClass)
        Me.grpHistory.Controls.Add(Me.chkSortByNum)
        Me.grpHistory.Controls.Add(Me.btnProductSearch)
        Me.grpHistory.Controls.Add(Me.btnPHWhite)
        Me.grpHistory.Controls.Add(Me.btnPHPink)
        Me.grpHistory.Controls.Add(Me.btnPHYellow)
        Me.grpHistory.Controls.Add(Me.btnPHGreen)
        Me.grpHistory.Controls.Add(Me.btnPHTan)
        Me.grpHistory.Controls.Add(Me.btnPHBlue)
        Me.grpHistory.Controls.Add(Me.btnPHGray)
        Me.grpHistory.Controls.Add(Me.btnPHOrange)
        Me.grpHistory.Controls.Add(Me.btnPHPurple)
        Me.grpHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpHistory.Location = New System.Drawing.Point(6, 6)
        Me.grpHistory.Name = "grpHistory"
        Me.grpHistory.Size = New System.Drawing.Size(988, 264)
        Me.grpHistory.TabIndex = 0
        Me.grpHistory.TabStop = False
        Me.grpHistory.Text = "Product Filter"
        '
        'btnShowAll
        '
        Me.btnShowAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAll.Location = New System.Drawing.Point(12, 24)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(150, 40)
        Me.btnShowAll.TabIndex = 0
        Me.btnShowAll.Text = "All Products"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'btnShowCat
        '
        Me.btnShowCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowCat.Location = New System.Drawing.Point(12, 70)
        Me.btnShowCat.Name = "btnShowCat"
        Me.btnShowCat.Size = New System.Drawing.Size(150, 40)
        Me.btnShowCat.TabIndex = 1
        Me.btnShowCat.Text = "Categories"
        Me.btnShowCat.UseVisualStyleBackColor = True
        '
        'lblCatCnt
        '
        Me.lblCatCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatCnt.Location = New System.Drawing.Point(168, 80)
        Me.lblCatCnt.Name = "lblCatCnt"
        Me.lblCatCnt.Size = New System.Drawing.Size(50, 20)
        Me.lblCatCnt.TabIndex = 2
        Me.lblCatCnt.Text = "0"
        '
        'btnShowSC
        '
        Me.btnShowSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowSC.Location = New System.Drawing.Point(12, 116)
        Me.btnShowSC.Name = "btnShowSC"
        Me.btnShowSC.Size = New System.Drawing.Size(150, 40)
        Me.btnShowSC.TabIndex = 3
        Me.btnShowSC.Text = "Sales Classes"
        Me.btnShowSC.UseVisualStyleBackColor = True
        '
        'lblSCCnt
        '
        Me.lblSCCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCCnt.Location = New System.Drawing.Point(168, 126)
        Me.lblSCCnt.Name = "lblSCCnt"
        Me.lblSCCnt.Size = New System.Drawing.Size(50, 20)
        Me.lblSCCnt.TabIndex = 4
        Me.lblSCCnt.Text = "0"
        '
        'btnShowPC
        '
        Me.btnShowPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowPC.Location = New System.Drawing.Point(12, 162)
        Me.btnShowPC.Name = "btnShowPC"
        Me.btnShowPC.Size = New System.Drawing.Size(150, 40)
        Me.btnShowPC.TabIndex = 5
        Me.btnShowPC.Text = "Product Classes"
        Me.btnShowPC.UseVisualStyleBackColor = True
        '
        'lblPCCnt
        '
        Me.lblPCCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCCnt.Location = New System.Drawing.Point(168, 172)
        Me.lblPCCnt.Name = "lblPCCnt"
        Me.lblPCCnt.Size = New System.Drawing.Size(50, 20)
        Me.lblPCCnt.TabIndex = 6
        Me.lblPCCnt.Text = "0"
        '
        'btnShowPH
        '
        Me.btnShowPH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowPH.Location = New System.Drawing.Point(12, 208)
        Me.btnShowPH.Name = "btnShowPH"
        Me.btnShowPH.Size = New System.Drawing.Size(150, 40)
        Me.btnShowPH.TabIndex = 7
        Me.btnShowPH.Text = "Product Headings"
        Me.btnShowPH.UseVisualStyleBackColor = True
        '
        'lblPHcnt
        '
        Me.lblPHcnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPHcnt.Location = New System.Drawing.Point(168, 218)
        Me.lblPHcnt.Name = "lblPHcnt"
        Me.lblPHcnt.Size = New System.Drawing.Size(50, 20)
        Me.lblPHcnt.TabIndex = 8
        Me.lblPHcnt.Text = "0"
        '
        'lblHistoryFilter
        '
        Me.lblHistoryFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHistoryFilter.Location = New System.Drawing.Point(230, 26)
        Me.lblHistoryFilter.Name = "lblHistoryFilter"
        Me.lblHistoryFilter.Size = New System.Drawing.Size(560, 22)
        Me.lblHistoryFilter.TabIndex = 9
        Me.lblHistoryFilter.Text = "No filter selected"
        '
        'cboCategories
        '
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.Enabled = False
        Me.cboCategories.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCategories.FormattingEnabled = True
        Me.cboCategories.Location = New System.Drawing.Point(230, 54)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(560, 28)
        Me.cboCategories.TabIndex = 10
        '
        'cboClass
        '
        Me.cboClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClass.Enabled = False
        Me.cboClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboClass.FormattingEnabled = True
        Me.cboClass.Location = New System.Drawing.Point(230, 92)
        Me.cboClass.Name = "cboClass"
        Me.cboClass.Size = New System.Drawing.Size(560, 28)
        Me.cboClass.TabIndex = 11
        '
        'chkSortByNum
        '
        Me.chkSortByNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSortByNum.Location = New System.Drawing.Point(800, 56)
        Me.chkSortByNum.Name = "chkSortByNum"
        Me.chkSortByNum.Size = New System.Drawing.Size(180, 24)
        Me.chkSortByNum.TabIndex = 12
        Me.chkSortByNum.Text = "Sort by Number"
        Me.chkSortByNum.UseVisualStyleBackColor = True
        '
        'btnProductSearch
        '
        Me.btnProductSearch.Enabled = False
        Me.btnProductSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProductSearch.Location = New System.Drawing.Point(800, 90)
        Me.btnProductSearch.Name = "btnProductSearch"
        Me.btnProductSearch.Size = New System.Drawing.Size(176, 44)
        Me.btnProductSearch.TabIndex = 13
        Me.btnProductSearch.Text = "Product Search"
        Me.btnProductSearch.UseVisualStyleBackColor = True
        '
        'btnPHWhite
        '
        Me.btnPHWhite.BackColor = System.Drawing.Color.White
        Me.btnPHWhite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHWhite.ForeColor = System.Drawing.Color.Black
        Me.btnPHWhite.Location = New System.Drawing.Point(230, 150)
        Me.btnPHWhite.Name = "btnPHWhite"
        Me.btnPHWhite.Size = New System.Drawing.Size(80, 44)
        Me.btnPHWhite.TabIndex = 14
        Me.btnPHWhite.Text = "White"
        Me.btnPHWhite.UseVisualStyleBackColor = False
        Me.btnPHWhite.Visible = False
        '
        'btnPHPink
        '
        Me.btnPHPink.BackColor = System.Drawing.Color.Pink
        Me.btnPHPink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHPink.ForeColor = System.Drawing.Color.Black
        Me.btnPHPink.Location = New System.Drawing.Point(314, 150)
        Me.btnPHPink.Name = "btnPHPink"
        Me.btnPHPink.Size = New System.Drawing.Size(80, 44)
        Me.btnPHPink.TabIndex = 15
        Me.btnPHPink.Text = "Pink"
        Me.btnPHPink.UseVisualStyleBackColor = False
        Me.btnPHPink.Visible = False
        '
        'btnPHYellow
        '
        Me.btnPHYellow.BackColor = System.Drawing.Color.Yellow
        Me.btnPHYellow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHYellow.ForeColor = System.Drawing.Color.Black
        Me.btnPHYellow.Location = New System.Drawing.Point(398, 150)
        Me.btnPHYellow.Name = "btnPHYellow"
        Me.btnPHYellow.Size = New System.Drawing.Size(80, 44)
        Me.btnPHYellow.TabIndex = 16
        Me.btnPHYellow.Text = "Yellow"
        Me.btnPHYellow.UseVisualStyleBackColor = False
        Me.btnPHYellow.Visible = False
        '
        'btnPHGreen
        '
        Me.btnPHGreen.BackColor = System.Drawing.Color.LightGreen
        Me.btnPHGreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHGreen.ForeColor = System.Drawing.Color.Black
        Me.btnPHGreen.Location = New System.Drawing.Point(482, 150)
        Me.btnPHGreen.Name = "btnPHGreen"
        Me.btnPHGreen.Size = New System.Drawing.Size(80, 44)
        Me.btnPHGreen.TabIndex = 17
        Me.btnPHGreen.Text = "Green"
        Me.btnPHGreen.UseVisualStyleBackColor = False
        Me.btnPHGreen.Visible = False
        '
        'btnPHTan
        '
        Me.btnPHTan.BackColor = System.Drawing.Color.Tan
        Me.btnPHTan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHTan.ForeColor = System.Drawing.Color.Black
        Me.btnPHTan.Location = New System.Drawing.Point(566, 150)
        Me.btnPHTan.Name = "btnPHTan"
        Me.btnPHTan.Size = New System.Drawing.Size(80, 44)
        Me.btnPHTan.TabIndex = 18
        Me.btnPHTan.Text = "Tan"
        Me.btnPHTan.UseVisualStyleBackColor = False
        Me.btnPHTan.Visible = False
        '
        'btnPHBlue
        '
        Me.btnPHBlue.BackColor = System.Drawing.Color.LightBlue
        Me.btnPHBlue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHBlue.ForeColor = System.Drawing.Color.Black
        Me.btnPHBlue.Location = New System.Drawing.Point(650, 150)
        Me.btnPHBlue.Name = "btnPHBlue"
        Me.btnPHBlue.Size = New System.Drawing.Size(80, 44)
        Me.btnPHBlue.TabIndex = 19
        Me.btnPHBlue.Text = "Blue"
        Me.btnPHBlue.UseVisualStyleBackColor = False
        Me.btnPHBlue.Visible = False
        '
        'btnPHGray
        '
        Me.btnPHGray.BackColor = System.Drawing.Color.Silver
        Me.btnPHGray.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHGray.ForeColor = System.Drawing.Color.Black
        Me.btnPHGray.Location = New System.Drawing.Point(734, 150)
        Me.btnPHGray.Name = "btnPHGray"
        Me.btnPHGray.Size = New System.Drawing.Size(80, 44)
        Me.btnPHGray.TabIndex = 20
        Me.btnPHGray.Text = "Gray"
        Me.btnPHGray.UseVisualStyleBackColor = False
        Me.btnPHGray.Visible = False
        '
        'btnPHOrange
        '
        Me.btnPHOrange.BackColor = System.Drawing.Color.Orange
        Me.btnPHOrange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHOrange.ForeColor = System.Drawing.Color.Black
        Me.btnPHOrange.Location = New System.Drawing.Point(818, 150)
        Me.btnPHOrange.Name = "btnPHOrange"
        Me.btnPHOrange.Size = New System.Drawing.Size(80, 44)
        Me.btnPHOrange.TabIndex = 21
        Me.btnPHOrange.Text = "Orange"
        Me.btnPHOrange.UseVisualStyleBackColor = False
        Me.btnPHOrange.Visible = False
        '
        'btnPHPurple
        '
        Me.btnPHPurple.BackColor = System.Drawing.Color.MediumPurple
        Me.btnPHPurple.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPHPurple.ForeColor = System.Drawing.Color.Black
        Me.btnPHPurple.Location = New System.Drawing.Point(902, 150)
        Me.btnPHPurple.Name = "btnPHPurple"
        Me.btnPHPurple.Size = New System.Drawing.Size(80, 44)
        Me.btnPHPurple.TabIndex = 22
        Me.btnPHPurple.Text = "Purple"
        Me.btnPHPurple.UseVisualStyleBackColor = False
        Me.btnPHPurple.Visible = False
        '
        'btnCustHistory
        '
        Me.btnCustHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCustHistory.Location = New System.Drawing.Point(6, 280)
        Me.btnCustHistory.Name = "btnCustHistory"
        Me.btnCustHistory.Size = New System.Drawing.Size(180, 48)
        Me.btnCustHistory.TabIndex = 1
        Me.btnCustHistory.Text = "Customer History"
        Me.btnCustHistory.UseVisualStyleBackColor = True
        '
        'chkUseNewCustHist
        '
        Me.chkUseNewCustHist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseNewCustHist.Location = New System.Drawing.Point(194, 292)
        Me.chkUseNewCustHist.Name = "chkUseNewCustHist"
        Me.chkUseNewCustHist.Size = New System.Drawing.Size(240, 24)
        Me.chkUseNewCustHist.TabIndex = 2
        Me.chkUseNewCustHist.Text = "Use New Customer History"
        Me.chkUseNewCustHist.UseVisualStyleBackColor = True
        '
        'btnHistory
        '
        Me.btnHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistory.Location = New System.Drawing.Point(446, 280)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(180, 48)
        Me.btnHistory.TabIndex = 3
        Me.btnHistory.Text = "Device History"
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 628)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 17)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Print Format"
        '
        'cboPrintFormat
        '
        Me.cboPrintFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboPrintFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrintFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrintFormat.FormattingEnabled = True
        Me.cboPrintFormat.Items.AddRange(New Object() {"PDF-Letter", "PDF-4 Inch", "PDF-3 Inch", "PDF-2 Inch"})
        Me.cboPrintFormat.Location = New System.Drawing.Point(90, 624)
        Me.cboPrintFormat.Name = "cboPrintFormat"
        Me.cboPrintFormat.Size = New System.Drawing.Size(120, 24)
        Me.cboPrintFormat.TabIndex = 3
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(216, 614)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(88, 44)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnLabels
        '
        Me.btnLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLabels.Location = New System.Drawing.Point(310, 614)
        Me.btnLabels.Name = "btnLabels"
        Me.btnLabels.Size = New System.Drawing.Size(88, 44)
        Me.btnLabels.TabIndex = 5
        Me.btnLabels.Text = "Labels"
        Me.btnLabels.UseVisualStyleBackColor = True
        '
        'BtnCatalog
        '
        Me.BtnCatalog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCatalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCatalog.Location = New System.Drawing.Point(404, 614)
        Me.BtnCatalog.Name = "BtnCatalog"
        Me.BtnCatalog.Size = New System.Drawing.Size(88, 44)
        Me.BtnCatalog.TabIndex = 6
        Me.BtnCatalog.Text = "Product Catalog"
        Me.BtnCatalog.UseVisualStyleBackColor = True
        '
        'btnVoids
        '
        Me.btnVoids.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVoids.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVoids.Location = New System.Drawing.Point(498, 614)
        Me.btnVoids.Name = "btnVoids"
        Me.btnVoids.Size = New System.Drawing.Size(88, 44)
        Me.btnVoids.TabIndex = 7
        Me.btnVoids.Text = "Voids Report"
        Me.btnVoids.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.Color.Maroon
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnDelete.Location = New System.Drawing.Point(646, 614)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(88, 44)
        Me.btnDelete.TabIndex = 8
        Me.btnDelete.Text = "&Delete and Exit"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnSaveAsTemplate
        '
        Me.btnSaveAsTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAsTemplate.BackColor = System.Drawing.Color.DarkBlue
        Me.btnSaveAsTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAsTemplate.ForeColor = System.Drawing.Color.White
        Me.btnSaveAsTemplate.Location = New System.Drawing.Point(740, 614)
        Me.btnSaveAsTemplate.Name = "btnSaveAsTemplate"
        Me.btnSaveAsTemplate.Size = New System.Drawing.Size(88, 44)
        Me.btnSaveAsTemplate.TabIndex = 9
        Me.btnSaveAsTemplate.Text = "Save as Template"
        Me.btnSaveAsTemplate.UseVisualStyleBackColor = False
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.BackColor = System.Drawing.Color.Maroon
        Me.btnSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSend.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSend.Location = New System.Drawing.Point(834, 614)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(88, 44)
        Me.btnSend.TabIndex = 10
        Me.btnSend.Text = "Send and Exit"
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.Green
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(928, 614)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(88, 44)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "Save and E&xit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'lblBattery
        '
        Me.lblBattery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBattery.AutoSize = True
        Me.lblBattery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBattery.ForeColor = System.Drawing.Color.Maroon
        Me.lblBattery.Location = New System.Drawing.Point(8, 664)
        Me.lblBattery.Name = "lblBattery"
        Me.lblBattery.Size = New System.Drawing.Size(85, 13)
        Me.lblBattery.TabIndex = 12
        Me.lblBattery.Text = "Battery: 100%"
        Me.lblBattery.Visible = False
        '
        'picAutoSave
        '
        Me.picAutoSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picAutoSave.Location = New System.Drawing.Point(8, 682)
        Me.picAutoSave.Name = "picAutoSave"
        Me.picAutoSave.Size = New System.Drawing.Size(51, 27)
        Me.picAutoSave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picAutoSave.TabIndex = 13
        Me.picAutoSave.TabStop = False
        Me.picAutoSave.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(100, 664)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(916, 48)
        Me.lblMessage.TabIndex = 14
        Me.lblMessage.Text = "..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuLineGrid
        '
        Me.mnuLineGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.EditAllToolStripMenuItem})
        Me.mnuLineGrid.Name = "mnuLineGrid"
        Me.mnuLineGrid.Size = New System.Drawing.Size(118, 70)
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'EditAllToolStripMenuItem
        '
        Me.EditAllToolStripMenuItem.Name = "EditAllToolStripMenuItem"
        Me.EditAllToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.EditAllToolStripMenuItem.Text = "Edit All"
        '
        'frmDEPOrderEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 720)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboPrintFormat)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnLabels)
        Me.Controls.Add(Me.BtnCatalog)
        Me.Controls.Add(Me.btnVoids)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnSaveAsTemplate)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblBattery)
        Me.Controls.Add(Me.picAutoSave)
        Me.Controls.Add(Me.lblMessage)
        Me.Name = "frmDEPOrderEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Order Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpAccounting.ResumeLayout(False)
        Me.grpAccounting.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.grpOrdHdr.ResumeLayout(False)
        Me.grpOrdHdr.PerformLayout()
        Me.grpItemLines.ResumeLayout(False)
        Me.grpItemLines.PerformLayout()
        Me.grpItemEntry.ResumeLayout(False)
        Me.grpItemEntry.PerformLayout()
        Me.grpLines.ResumeLayout(False)
        Me.grpLines.PerformLayout()
        CType(Me.dgLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.grpDC.ResumeLayout(False)
        Me.grpDC.PerformLayout()
        Me.grpCompany.ResumeLayout(False)
        Me.grpCompany.PerformLayout()
        Me.grpCompanyEmail.ResumeLayout(False)
        Me.grpCompanyEmail.PerformLayout()
        Me.grpInfobate.ResumeLayout(False)
        Me.grpInfobate.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgDO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.grpHistory.ResumeLayout(False)
        Me.grpHistory.PerformLayout()
        CType(Me.picAutoSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuLineGrid.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblCustomer As Label
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnExit As Button
    Friend WithEvents lblMessage As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtCustNo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCustSearch As Button
    Friend WithEvents cboCustomer As ComboBox
    Friend WithEvents lblCitySt As Label
    Friend WithEvents lblAddr1 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblPieceCnt As Label
    Friend WithEvents lblItemCnt As Label
    Friend WithEvents grpItemLines As GroupBox
    Friend WithEvents chkAudio As CheckBox
    Friend WithEvents btnScannerClear As Button
    Friend WithEvents btnScannerDump As Button
    Friend WithEvents grpLines As GroupBox
    Friend WithEvents dgLines As DataGridView
    Friend WithEvents grpItemEntry As GroupBox
    Friend WithEvents chkQtyEntry As CheckBox
    Friend WithEvents cboItemUnit As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnItemSearch As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtQty As TextBox
    Friend WithEvents txtItemNo As TextBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents mnuLineGrid As ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblItemDescription As Label
    Friend WithEvents chkShowAllCol As CheckBox
    Friend WithEvents lblProblemItems As Label
    Friend WithEvents lblOrdTot As Label
    Friend WithEvents picAutoSave As PictureBox
    Friend WithEvents lblBattery As Label
    Friend WithEvents btn10Key As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents grpOrdHdr As GroupBox
    Friend WithEvents dtpShipDate As DateTimePicker
    Friend WithEvents lblDefReasonHdr As Label
    Friend WithEvents cboDefReason As ComboBox
    Friend WithEvents lblWarehouse As Label
    Friend WithEvents cboWarehouse As ComboBox
    Friend WithEvents lblUnit As Label
    Friend WithEvents cboUnit As ComboBox
    Friend WithEvents txtPO As TextBox
End Class
