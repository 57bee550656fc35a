Partial Class FrmObteTra
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmObteTra))
        Me.PrgBar = New System.Windows.Forms.ProgressBar()
        Me.LblPrgBar = New System.Windows.Forms.Label()
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnStockStructure = New System.Windows.Forms.Button()
        Me.BtnPriceList = New System.Windows.Forms.Button()
        Me.BtnNCALLStructure = New System.Windows.Forms.Button()
        Me.BtnExportBatchResults = New System.Windows.Forms.Button()
        Me.BtnExportImportResults = New System.Windows.Forms.Button()
        Me.BtnBOMStructure = New System.Windows.Forms.Button()
        Me.BtnJalmeTor = New System.Windows.Forms.Button()
        Me.BtnBelvelia = New System.Windows.Forms.Button()
        Me.BtnBatch = New System.Windows.Forms.Button()
        Me.BtnDirectDebitStructure = New System.Windows.Forms.Button()
        Me.BtnExportValidationResults = New System.Windows.Forms.Button()
        Me.BtnTransStructure = New System.Windows.Forms.Button()
        Me.BtnPurchaseOrderStructure = New System.Windows.Forms.Button()
        Me.BtnExportToFile = New System.Windows.Forms.Button()
        Me.BtnSalesOrderStructure = New System.Windows.Forms.Button()
        Me.BtnCustomerStructure = New System.Windows.Forms.Button()
        Me.BtnInvoiceStructure = New System.Windows.Forms.Button()
        Me.BtnViewTotals = New System.Windows.Forms.Button()
        Me.BtnSupplierStructure = New System.Windows.Forms.Button()
        Me.BtnBack = New System.Windows.Forms.Button()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.TabCtlWizard = New System.Windows.Forms.TabControl()
        Me.TabConnect = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtnLogFileBrowse = New System.Windows.Forms.Button()
        Me.TxtLogFileLocation = New System.Windows.Forms.TextBox()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.LnkLabelHelp = New System.Windows.Forms.LinkLabel()
        Me.ChkBoxRememberSettings = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.mtbActivated = New System.Windows.Forms.Button()
        Me.BtnCheckSno = New System.Windows.Forms.Button()
        Me.MaskedTextBoxExpiryDate = New System.Windows.Forms.MaskedTextBox()
        Me.LblexpiryDate = New System.Windows.Forms.Label()
        Me.MskTxtBoxLicenceID = New System.Windows.Forms.MaskedTextBox()
        Me.MskTxtBoxActivationKey = New System.Windows.Forms.MaskedTextBox()
        Me.LblUserID = New System.Windows.Forms.Label()
        Me.LblActivationKey = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MskTxtBoxSage50Password = New System.Windows.Forms.MaskedTextBox()
        Me.MskTxtBoxSage50UserName = New System.Windows.Forms.MaskedTextBox()
        Me.LblSage50Password = New System.Windows.Forms.Label()
        Me.LblSage50UserName = New System.Windows.Forms.Label()
        Me.LblSageCompanyFilePath = New System.Windows.Forms.Label()
        Me.TxtPathToCompanyFile = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridCompanies = New System.Windows.Forms.DataGridView()
        Me.SelectedColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CompanyNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataPathColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblSage50Company = New System.Windows.Forms.Label()
        Me.TabSelectImport = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.ChkBoxStock = New System.Windows.Forms.CheckBox()
        Me.ChkBoxPriceListLinkCustomers = New System.Windows.Forms.CheckBox()
        Me.ChkBoxPriceList = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ChkBoxBOM = New System.Windows.Forms.CheckBox()
        Me.ChkBoxBelvelia = New System.Windows.Forms.CheckBox()
        Me.ChkBoxNCALL = New System.Windows.Forms.CheckBox()
        Me.ChkBoxDirectDebit = New System.Windows.Forms.CheckBox()
        Me.ChkBoxCustomer = New System.Windows.Forms.CheckBox()
        Me.ChkBoxPurchaseOrder = New System.Windows.Forms.CheckBox()
        Me.ChkBoxSalesOrder = New System.Windows.Forms.CheckBox()
        Me.ChKBoxTransimport = New System.Windows.Forms.CheckBox()
        Me.ChKBoxInvoice = New System.Windows.Forms.CheckBox()
        Me.ChkBoxSupplier = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.TabSelectFileToImport = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BttnBrowse = New System.Windows.Forms.Button()
        Me.LblImportFile = New System.Windows.Forms.Label()
        Me.TxtFileToImport = New System.Windows.Forms.TextBox()
        Me.DataGridContacts = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.TabViewValidationResults = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LblRecordCounter = New System.Windows.Forms.Label()
        Me.DataGridValidation = New System.Windows.Forms.DataGridView()
        Me.colValidationErrorMessage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValidationRow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVaidationColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LblSummary = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.TabViewImportResults = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DataGridImport = New System.Windows.Forms.DataGridView()
        Me.LbLImportSummaryText = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.TabBatchImportRoutine = New System.Windows.Forms.TabPage()
        Me.GrpSelectCriteria2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtBoxBOMFolder = New System.Windows.Forms.TextBox()
        Me.lblCountDown = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtBoxStockFolder = New System.Windows.Forms.TextBox()
        Me.resetCountersButton = New System.Windows.Forms.Button()
        Me.lblNumberOfFailedFilesQty = New System.Windows.Forms.Label()
        Me.lblNumberOfSuccessfulFilesQty = New System.Windows.Forms.Label()
        Me.lblNumberOfFilesProcessedQty = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtBoxNCALLFolder = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtBoxDirectDebitFolder = New System.Windows.Forms.TextBox()
        Me.TxtBoxInvoiceFolder = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtBoxPurchaseOrderFolder = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtBoxSalesOrderFolder = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtBoxTransactionFolder = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtBoxSupplierFolder = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtBoxCustomerFolder = New System.Windows.Forms.TextBox()
        Me.Btn_Browse_Success = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtBoxSuccessPath = New System.Windows.Forms.TextBox()
        Me.Btn_Browse_Failed = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtBoxFailedPath = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtBoxInterval = New System.Windows.Forms.TextBox()
        Me.Btn_Browse_Import = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtBoxImportPath = New System.Windows.Forms.TextBox()
        Me.ListBoxBatchResults = New System.Windows.Forms.ListBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.OpenImportFile = New System.Windows.Forms.OpenFileDialog()
        Me.CountDownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.TabCtlWizard.SuspendLayout()
        Me.TabConnect.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSelectImport.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSelectFileToImport.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabViewValidationResults.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabViewImportResults.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabBatchImportRoutine.SuspendLayout()
        Me.GrpSelectCriteria2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrgBar
        '
        Me.PrgBar.BackColor = System.Drawing.Color.White
        Me.PrgBar.Location = New System.Drawing.Point(158, 412)
        Me.PrgBar.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PrgBar.Name = "PrgBar"
        Me.PrgBar.Size = New System.Drawing.Size(858, 14)
        Me.PrgBar.TabIndex = 14
        Me.PrgBar.Visible = False
        '
        'LblPrgBar
        '
        Me.LblPrgBar.Location = New System.Drawing.Point(5, 412)
        Me.LblPrgBar.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblPrgBar.Name = "LblPrgBar"
        Me.LblPrgBar.Size = New System.Drawing.Size(137, 14)
        Me.LblPrgBar.TabIndex = 13
        Me.LblPrgBar.Text = "                   "
        Me.LblPrgBar.Visible = False
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.Controls.Add(Me.BtnStockStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnPriceList)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnNCALLStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnExportBatchResults)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnExportImportResults)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnBOMStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnJalmeTor)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnBelvelia)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnBatch)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnDirectDebitStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnExportValidationResults)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnTransStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnPurchaseOrderStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnExportToFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnSalesOrderStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnCustomerStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnInvoiceStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnViewTotals)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnSupplierStructure)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnBack)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnNext)
        Me.PnlCommandBoxes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(0, 465)
        Me.PnlCommandBoxes.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1027, 71)
        Me.PnlCommandBoxes.TabIndex = 12
        '
        'BtnStockStructure
        '
        Me.BtnStockStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnStockStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStockStructure.Location = New System.Drawing.Point(444, 34)
        Me.BtnStockStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnStockStructure.Name = "BtnStockStructure"
        Me.BtnStockStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnStockStructure.TabIndex = 21
        Me.BtnStockStructure.Text = "Stoc&k"
        Me.BtnStockStructure.UseVisualStyleBackColor = False
        Me.BtnStockStructure.Visible = False
        '
        'BtnPriceList
        '
        Me.BtnPriceList.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnPriceList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPriceList.Location = New System.Drawing.Point(554, 3)
        Me.BtnPriceList.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnPriceList.Name = "BtnPriceList"
        Me.BtnPriceList.Size = New System.Drawing.Size(106, 25)
        Me.BtnPriceList.TabIndex = 14
        Me.BtnPriceList.Text = "&PriceList"
        Me.BtnPriceList.UseVisualStyleBackColor = False
        Me.BtnPriceList.Visible = False
        '
        'BtnNCALLStructure
        '
        Me.BtnNCALLStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnNCALLStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNCALLStructure.Location = New System.Drawing.Point(774, 3)
        Me.BtnNCALLStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnNCALLStructure.Name = "BtnNCALLStructure"
        Me.BtnNCALLStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnNCALLStructure.TabIndex = 16
        Me.BtnNCALLStructure.Text = "&NCALL"
        Me.BtnNCALLStructure.UseVisualStyleBackColor = False
        Me.BtnNCALLStructure.Visible = False
        '
        'BtnExportBatchResults
        '
        Me.BtnExportBatchResults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExportBatchResults.Location = New System.Drawing.Point(664, 34)
        Me.BtnExportBatchResults.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnExportBatchResults.Name = "BtnExportBatchResults"
        Me.BtnExportBatchResults.Size = New System.Drawing.Size(106, 25)
        Me.BtnExportBatchResults.TabIndex = 23
        Me.BtnExportBatchResults.Text = "&Export Log to File"
        Me.BtnExportBatchResults.UseVisualStyleBackColor = True
        '
        'BtnExportImportResults
        '
        Me.BtnExportImportResults.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnExportImportResults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExportImportResults.Location = New System.Drawing.Point(672, 34)
        Me.BtnExportImportResults.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnExportImportResults.Name = "BtnExportImportResults"
        Me.BtnExportImportResults.Size = New System.Drawing.Size(98, 25)
        Me.BtnExportImportResults.TabIndex = 14
        Me.BtnExportImportResults.Text = "&Export Log to File"
        Me.BtnExportImportResults.UseVisualStyleBackColor = False
        '
        'BtnBOMStructure
        '
        Me.BtnBOMStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBOMStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBOMStructure.Location = New System.Drawing.Point(334, 34)
        Me.BtnBOMStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBOMStructure.Name = "BtnBOMStructure"
        Me.BtnBOMStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnBOMStructure.TabIndex = 20
        Me.BtnBOMStructure.Text = "&BOM"
        Me.BtnBOMStructure.UseVisualStyleBackColor = False
        Me.BtnBOMStructure.Visible = False
        '
        'BtnJalmeTor
        '
        Me.BtnJalmeTor.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnJalmeTor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnJalmeTor.Location = New System.Drawing.Point(554, 34)
        Me.BtnJalmeTor.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnJalmeTor.Name = "BtnJalmeTor"
        Me.BtnJalmeTor.Size = New System.Drawing.Size(106, 25)
        Me.BtnJalmeTor.TabIndex = 22
        Me.BtnJalmeTor.Text = "nCall &Mapping"
        Me.BtnJalmeTor.UseVisualStyleBackColor = False
        Me.BtnJalmeTor.Visible = False
        '
        'BtnBelvelia
        '
        Me.BtnBelvelia.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBelvelia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBelvelia.Location = New System.Drawing.Point(664, 3)
        Me.BtnBelvelia.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBelvelia.Name = "BtnBelvelia"
        Me.BtnBelvelia.Size = New System.Drawing.Size(106, 25)
        Me.BtnBelvelia.TabIndex = 15
        Me.BtnBelvelia.Text = "&Rec and Alloc"
        Me.BtnBelvelia.UseVisualStyleBackColor = False
        Me.BtnBelvelia.Visible = False
        '
        'BtnBatch
        '
        Me.BtnBatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBatch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBatch.Location = New System.Drawing.Point(774, 34)
        Me.BtnBatch.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBatch.Name = "BtnBatch"
        Me.BtnBatch.Size = New System.Drawing.Size(106, 25)
        Me.BtnBatch.TabIndex = 9
        Me.BtnBatch.Text = "&Start"
        Me.BtnBatch.UseVisualStyleBackColor = False
        '
        'BtnDirectDebitStructure
        '
        Me.BtnDirectDebitStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnDirectDebitStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDirectDebitStructure.Location = New System.Drawing.Point(444, 3)
        Me.BtnDirectDebitStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnDirectDebitStructure.Name = "BtnDirectDebitStructure"
        Me.BtnDirectDebitStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnDirectDebitStructure.TabIndex = 13
        Me.BtnDirectDebitStructure.Text = "&Direct Debit"
        Me.BtnDirectDebitStructure.UseVisualStyleBackColor = False
        Me.BtnDirectDebitStructure.Visible = False
        '
        'BtnExportValidationResults
        '
        Me.BtnExportValidationResults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExportValidationResults.Location = New System.Drawing.Point(664, 34)
        Me.BtnExportValidationResults.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnExportValidationResults.Name = "BtnExportValidationResults"
        Me.BtnExportValidationResults.Size = New System.Drawing.Size(98, 25)
        Me.BtnExportValidationResults.TabIndex = 13
        Me.BtnExportValidationResults.Text = "&Export Log to File"
        Me.BtnExportValidationResults.UseVisualStyleBackColor = True
        '
        'BtnTransStructure
        '
        Me.BtnTransStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnTransStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnTransStructure.Location = New System.Drawing.Point(3, 3)
        Me.BtnTransStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnTransStructure.Name = "BtnTransStructure"
        Me.BtnTransStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnTransStructure.TabIndex = 9
        Me.BtnTransStructure.Text = "&Audit Transaction"
        Me.BtnTransStructure.UseVisualStyleBackColor = False
        Me.BtnTransStructure.Visible = False
        '
        'BtnPurchaseOrderStructure
        '
        Me.BtnPurchaseOrderStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnPurchaseOrderStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPurchaseOrderStructure.Location = New System.Drawing.Point(224, 3)
        Me.BtnPurchaseOrderStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnPurchaseOrderStructure.Name = "BtnPurchaseOrderStructure"
        Me.BtnPurchaseOrderStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnPurchaseOrderStructure.TabIndex = 11
        Me.BtnPurchaseOrderStructure.Text = "&Purchase Order Structure"
        Me.BtnPurchaseOrderStructure.UseVisualStyleBackColor = False
        Me.BtnPurchaseOrderStructure.Visible = False
        '
        'BtnExportToFile
        '
        Me.BtnExportToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnExportToFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnExportToFile.Location = New System.Drawing.Point(664, 34)
        Me.BtnExportToFile.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnExportToFile.Name = "BtnExportToFile"
        Me.BtnExportToFile.Size = New System.Drawing.Size(98, 25)
        Me.BtnExportToFile.TabIndex = 10
        Me.BtnExportToFile.Text = "&Export Log to File"
        Me.BtnExportToFile.UseVisualStyleBackColor = False
        Me.BtnExportToFile.Visible = False
        '
        'BtnSalesOrderStructure
        '
        Me.BtnSalesOrderStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnSalesOrderStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSalesOrderStructure.Location = New System.Drawing.Point(114, 3)
        Me.BtnSalesOrderStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnSalesOrderStructure.Name = "BtnSalesOrderStructure"
        Me.BtnSalesOrderStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnSalesOrderStructure.TabIndex = 10
        Me.BtnSalesOrderStructure.Text = "&Sales Order "
        Me.BtnSalesOrderStructure.UseVisualStyleBackColor = False
        Me.BtnSalesOrderStructure.Visible = False
        '
        'BtnCustomerStructure
        '
        Me.BtnCustomerStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnCustomerStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCustomerStructure.Location = New System.Drawing.Point(114, 34)
        Me.BtnCustomerStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnCustomerStructure.Name = "BtnCustomerStructure"
        Me.BtnCustomerStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnCustomerStructure.TabIndex = 18
        Me.BtnCustomerStructure.Text = "&Customer Structure"
        Me.BtnCustomerStructure.UseVisualStyleBackColor = False
        Me.BtnCustomerStructure.Visible = False
        '
        'BtnInvoiceStructure
        '
        Me.BtnInvoiceStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnInvoiceStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnInvoiceStructure.Location = New System.Drawing.Point(334, 3)
        Me.BtnInvoiceStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnInvoiceStructure.Name = "BtnInvoiceStructure"
        Me.BtnInvoiceStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnInvoiceStructure.TabIndex = 12
        Me.BtnInvoiceStructure.Text = "&Invoice Structure"
        Me.BtnInvoiceStructure.UseVisualStyleBackColor = False
        Me.BtnInvoiceStructure.Visible = False
        '
        'BtnViewTotals
        '
        Me.BtnViewTotals.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnViewTotals.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnViewTotals.Location = New System.Drawing.Point(917, 3)
        Me.BtnViewTotals.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnViewTotals.Name = "BtnViewTotals"
        Me.BtnViewTotals.Size = New System.Drawing.Size(106, 25)
        Me.BtnViewTotals.TabIndex = 17
        Me.BtnViewTotals.Text = "&View Totals"
        Me.BtnViewTotals.UseVisualStyleBackColor = False
        Me.BtnViewTotals.Visible = False
        '
        'BtnSupplierStructure
        '
        Me.BtnSupplierStructure.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnSupplierStructure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSupplierStructure.Location = New System.Drawing.Point(224, 34)
        Me.BtnSupplierStructure.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnSupplierStructure.Name = "BtnSupplierStructure"
        Me.BtnSupplierStructure.Size = New System.Drawing.Size(106, 25)
        Me.BtnSupplierStructure.TabIndex = 19
        Me.BtnSupplierStructure.Text = "&Supplier"
        Me.BtnSupplierStructure.UseVisualStyleBackColor = False
        Me.BtnSupplierStructure.Visible = False
        '
        'BtnBack
        '
        Me.BtnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBack.Location = New System.Drawing.Point(3, 34)
        Me.BtnBack.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(106, 25)
        Me.BtnBack.TabIndex = 1
        Me.BtnBack.Text = "&Back"
        Me.BtnBack.UseVisualStyleBackColor = False
        '
        'BtnNext
        '
        Me.BtnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNext.Location = New System.Drawing.Point(916, 34)
        Me.BtnNext.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(106, 25)
        Me.BtnNext.TabIndex = 0
        Me.BtnNext.Text = "&Import"
        Me.BtnNext.UseVisualStyleBackColor = False
        Me.BtnNext.Visible = False
        '
        'TabCtlWizard
        '
        Me.TabCtlWizard.Controls.Add(Me.TabConnect)
        Me.TabCtlWizard.Controls.Add(Me.TabSelectImport)
        Me.TabCtlWizard.Controls.Add(Me.TabSelectFileToImport)
        Me.TabCtlWizard.Controls.Add(Me.TabViewValidationResults)
        Me.TabCtlWizard.Controls.Add(Me.TabViewImportResults)
        Me.TabCtlWizard.Controls.Add(Me.TabBatchImportRoutine)
        Me.TabCtlWizard.Location = New System.Drawing.Point(-2, 13)
        Me.TabCtlWizard.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabCtlWizard.Name = "TabCtlWizard"
        Me.TabCtlWizard.Padding = New System.Drawing.Point(6, 5)
        Me.TabCtlWizard.SelectedIndex = 0
        Me.TabCtlWizard.Size = New System.Drawing.Size(1029, 392)
        Me.TabCtlWizard.TabIndex = 11
        '
        'TabConnect
        '
        Me.TabConnect.BackColor = System.Drawing.Color.White
        Me.TabConnect.Controls.Add(Me.Label9)
        Me.TabConnect.Controls.Add(Me.BtnLogFileBrowse)
        Me.TabConnect.Controls.Add(Me.TxtLogFileLocation)
        Me.TabConnect.Controls.Add(Me.BtnBrowse)
        Me.TabConnect.Controls.Add(Me.LnkLabelHelp)
        Me.TabConnect.Controls.Add(Me.ChkBoxRememberSettings)
        Me.TabConnect.Controls.Add(Me.Panel3)
        Me.TabConnect.Controls.Add(Me.Panel2)
        Me.TabConnect.Controls.Add(Me.LblSageCompanyFilePath)
        Me.TabConnect.Controls.Add(Me.TxtPathToCompanyFile)
        Me.TabConnect.Controls.Add(Me.Panel1)
        Me.TabConnect.ForeColor = System.Drawing.Color.White
        Me.TabConnect.Location = New System.Drawing.Point(4, 27)
        Me.TabConnect.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabConnect.Name = "TabConnect"
        Me.TabConnect.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabConnect.Size = New System.Drawing.Size(1021, 361)
        Me.TabConnect.TabIndex = 0
        Me.TabConnect.Text = "Connect  & Activate"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(22, 329)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 14)
        Me.Label9.TabIndex = 127
        Me.Label9.Text = "Log File Location"
        '
        'BtnLogFileBrowse
        '
        Me.BtnLogFileBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnLogFileBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnLogFileBrowse.ForeColor = System.Drawing.Color.Black
        Me.BtnLogFileBrowse.Location = New System.Drawing.Point(749, 324)
        Me.BtnLogFileBrowse.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnLogFileBrowse.Name = "BtnLogFileBrowse"
        Me.BtnLogFileBrowse.Size = New System.Drawing.Size(56, 25)
        Me.BtnLogFileBrowse.TabIndex = 126
        Me.BtnLogFileBrowse.Text = "Browse"
        Me.BtnLogFileBrowse.UseVisualStyleBackColor = False
        '
        'TxtLogFileLocation
        '
        Me.TxtLogFileLocation.Location = New System.Drawing.Point(157, 327)
        Me.TxtLogFileLocation.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtLogFileLocation.Name = "TxtLogFileLocation"
        Me.TxtLogFileLocation.Size = New System.Drawing.Size(588, 20)
        Me.TxtLogFileLocation.TabIndex = 125
        '
        'BtnBrowse
        '
        Me.BtnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBrowse.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowse.Location = New System.Drawing.Point(951, 22)
        Me.BtnBrowse.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(56, 25)
        Me.BtnBrowse.TabIndex = 7
        Me.BtnBrowse.Text = "Browse"
        Me.BtnBrowse.UseVisualStyleBackColor = False
        '
        'LnkLabelHelp
        '
        Me.LnkLabelHelp.AutoSize = True
        Me.LnkLabelHelp.LinkColor = System.Drawing.Color.White
        Me.LnkLabelHelp.Location = New System.Drawing.Point(872, 2)
        Me.LnkLabelHelp.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LnkLabelHelp.Name = "LnkLabelHelp"
        Me.LnkLabelHelp.Size = New System.Drawing.Size(28, 14)
        Me.LnkLabelHelp.TabIndex = 6
        Me.LnkLabelHelp.TabStop = True
        Me.LnkLabelHelp.Text = "Help"
        Me.LnkLabelHelp.Visible = False
        '
        'ChkBoxRememberSettings
        '
        Me.ChkBoxRememberSettings.AutoSize = True
        Me.ChkBoxRememberSettings.CheckAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ChkBoxRememberSettings.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxRememberSettings.Location = New System.Drawing.Point(883, 327)
        Me.ChkBoxRememberSettings.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxRememberSettings.Name = "ChkBoxRememberSettings"
        Me.ChkBoxRememberSettings.Size = New System.Drawing.Size(119, 18)
        Me.ChkBoxRememberSettings.TabIndex = 9
        Me.ChkBoxRememberSettings.Text = "Remember Settings"
        Me.ChkBoxRememberSettings.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.mtbActivated)
        Me.Panel3.Controls.Add(Me.BtnCheckSno)
        Me.Panel3.Controls.Add(Me.MaskedTextBoxExpiryDate)
        Me.Panel3.Controls.Add(Me.LblexpiryDate)
        Me.Panel3.Controls.Add(Me.MskTxtBoxLicenceID)
        Me.Panel3.Controls.Add(Me.MskTxtBoxActivationKey)
        Me.Panel3.Controls.Add(Me.LblUserID)
        Me.Panel3.Controls.Add(Me.LblActivationKey)
        Me.Panel3.Location = New System.Drawing.Point(6, 224)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1001, 83)
        Me.Panel3.TabIndex = 4
        '
        'mtbActivated
        '
        Me.mtbActivated.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.mtbActivated.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.mtbActivated.ForeColor = System.Drawing.Color.Black
        Me.mtbActivated.Location = New System.Drawing.Point(590, 39)
        Me.mtbActivated.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.mtbActivated.Name = "mtbActivated"
        Me.mtbActivated.Size = New System.Drawing.Size(395, 25)
        Me.mtbActivated.TabIndex = 13
        Me.mtbActivated.UseVisualStyleBackColor = False
        '
        'BtnCheckSno
        '
        Me.BtnCheckSno.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnCheckSno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCheckSno.ForeColor = System.Drawing.Color.Black
        Me.BtnCheckSno.Location = New System.Drawing.Point(887, 9)
        Me.BtnCheckSno.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnCheckSno.Name = "BtnCheckSno"
        Me.BtnCheckSno.Size = New System.Drawing.Size(98, 25)
        Me.BtnCheckSno.TabIndex = 12
        Me.BtnCheckSno.Text = "&Check Sno"
        Me.BtnCheckSno.UseVisualStyleBackColor = False
        '
        'MaskedTextBoxExpiryDate
        '
        Me.MaskedTextBoxExpiryDate.Enabled = False
        Me.MaskedTextBoxExpiryDate.Location = New System.Drawing.Point(452, 44)
        Me.MaskedTextBoxExpiryDate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaskedTextBoxExpiryDate.Name = "MaskedTextBoxExpiryDate"
        Me.MaskedTextBoxExpiryDate.Size = New System.Drawing.Size(120, 20)
        Me.MaskedTextBoxExpiryDate.TabIndex = 8
        '
        'LblexpiryDate
        '
        Me.LblexpiryDate.AutoSize = True
        Me.LblexpiryDate.ForeColor = System.Drawing.Color.Black
        Me.LblexpiryDate.Location = New System.Drawing.Point(341, 44)
        Me.LblexpiryDate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblexpiryDate.Name = "LblexpiryDate"
        Me.LblexpiryDate.Size = New System.Drawing.Size(62, 14)
        Me.LblexpiryDate.TabIndex = 7
        Me.LblexpiryDate.Text = "Expiry Date"
        '
        'MskTxtBoxLicenceID
        '
        Me.MskTxtBoxLicenceID.Location = New System.Drawing.Point(150, 44)
        Me.MskTxtBoxLicenceID.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MskTxtBoxLicenceID.Name = "MskTxtBoxLicenceID"
        Me.MskTxtBoxLicenceID.Size = New System.Drawing.Size(166, 20)
        Me.MskTxtBoxLicenceID.TabIndex = 6
        '
        'MskTxtBoxActivationKey
        '
        Me.MskTxtBoxActivationKey.Location = New System.Drawing.Point(150, 12)
        Me.MskTxtBoxActivationKey.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MskTxtBoxActivationKey.Name = "MskTxtBoxActivationKey"
        Me.MskTxtBoxActivationKey.Size = New System.Drawing.Size(721, 20)
        Me.MskTxtBoxActivationKey.TabIndex = 5
        '
        'LblUserID
        '
        Me.LblUserID.AutoSize = True
        Me.LblUserID.ForeColor = System.Drawing.Color.Black
        Me.LblUserID.Location = New System.Drawing.Point(14, 44)
        Me.LblUserID.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblUserID.Name = "LblUserID"
        Me.LblUserID.Size = New System.Drawing.Size(57, 14)
        Me.LblUserID.TabIndex = 4
        Me.LblUserID.Text = "Licence ID"
        '
        'LblActivationKey
        '
        Me.LblActivationKey.AutoSize = True
        Me.LblActivationKey.ForeColor = System.Drawing.Color.Black
        Me.LblActivationKey.Location = New System.Drawing.Point(14, 15)
        Me.LblActivationKey.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblActivationKey.Name = "LblActivationKey"
        Me.LblActivationKey.Size = New System.Drawing.Size(77, 14)
        Me.LblActivationKey.TabIndex = 3
        Me.LblActivationKey.Text = "Activation Key"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MskTxtBoxSage50Password)
        Me.Panel2.Controls.Add(Me.MskTxtBoxSage50UserName)
        Me.Panel2.Controls.Add(Me.LblSage50Password)
        Me.Panel2.Controls.Add(Me.LblSage50UserName)
        Me.Panel2.Location = New System.Drawing.Point(7, 161)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1000, 41)
        Me.Panel2.TabIndex = 3
        '
        'MskTxtBoxSage50Password
        '
        Me.MskTxtBoxSage50Password.HideSelection = False
        Me.MskTxtBoxSage50Password.Location = New System.Drawing.Point(452, 11)
        Me.MskTxtBoxSage50Password.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MskTxtBoxSage50Password.Name = "MskTxtBoxSage50Password"
        Me.MskTxtBoxSage50Password.Size = New System.Drawing.Size(120, 20)
        Me.MskTxtBoxSage50Password.TabIndex = 4
        Me.MskTxtBoxSage50Password.UseSystemPasswordChar = True
        '
        'MskTxtBoxSage50UserName
        '
        Me.MskTxtBoxSage50UserName.Location = New System.Drawing.Point(150, 11)
        Me.MskTxtBoxSage50UserName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MskTxtBoxSage50UserName.Name = "MskTxtBoxSage50UserName"
        Me.MskTxtBoxSage50UserName.Size = New System.Drawing.Size(112, 20)
        Me.MskTxtBoxSage50UserName.TabIndex = 3
        '
        'LblSage50Password
        '
        Me.LblSage50Password.AutoSize = True
        Me.LblSage50Password.ForeColor = System.Drawing.Color.Black
        Me.LblSage50Password.Location = New System.Drawing.Point(340, 14)
        Me.LblSage50Password.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblSage50Password.Name = "LblSage50Password"
        Me.LblSage50Password.Size = New System.Drawing.Size(57, 14)
        Me.LblSage50Password.TabIndex = 1
        Me.LblSage50Password.Text = "Password"
        '
        'LblSage50UserName
        '
        Me.LblSage50UserName.AutoSize = True
        Me.LblSage50UserName.BackColor = System.Drawing.Color.White
        Me.LblSage50UserName.ForeColor = System.Drawing.Color.Black
        Me.LblSage50UserName.Location = New System.Drawing.Point(14, 14)
        Me.LblSage50UserName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblSage50UserName.Name = "LblSage50UserName"
        Me.LblSage50UserName.Size = New System.Drawing.Size(103, 14)
        Me.LblSage50UserName.TabIndex = 0
        Me.LblSage50UserName.Text = "Sage 50 User Name"
        '
        'LblSageCompanyFilePath
        '
        Me.LblSageCompanyFilePath.AutoSize = True
        Me.LblSageCompanyFilePath.ForeColor = System.Drawing.Color.Black
        Me.LblSageCompanyFilePath.Location = New System.Drawing.Point(10, 22)
        Me.LblSageCompanyFilePath.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblSageCompanyFilePath.Name = "LblSageCompanyFilePath"
        Me.LblSageCompanyFilePath.Size = New System.Drawing.Size(123, 14)
        Me.LblSageCompanyFilePath.TabIndex = 2
        Me.LblSageCompanyFilePath.Text = "Sage Company File Path"
        '
        'TxtPathToCompanyFile
        '
        Me.TxtPathToCompanyFile.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPathToCompanyFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPathToCompanyFile.Location = New System.Drawing.Point(167, 21)
        Me.TxtPathToCompanyFile.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtPathToCompanyFile.Name = "TxtPathToCompanyFile"
        Me.TxtPathToCompanyFile.Size = New System.Drawing.Size(772, 20)
        Me.TxtPathToCompanyFile.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.DataGridCompanies)
        Me.Panel1.Controls.Add(Me.LblSage50Company)
        Me.Panel1.Location = New System.Drawing.Point(6, 47)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1001, 107)
        Me.Panel1.TabIndex = 0
        '
        'DataGridCompanies
        '
        Me.DataGridCompanies.AllowUserToAddRows = False
        Me.DataGridCompanies.AllowUserToDeleteRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(216, Byte), Integer))
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridCompanies.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridCompanies.BackgroundColor = System.Drawing.Color.White
        Me.DataGridCompanies.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(77, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(83, Byte), Integer))
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridCompanies.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridCompanies.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridCompanies.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SelectedColumn, Me.CompanyNameColumn, Me.DataPathColumn})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(216, Byte), Integer))
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridCompanies.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridCompanies.EnableHeadersVisualStyles = False
        Me.DataGridCompanies.GridColor = System.Drawing.Color.White
        Me.DataGridCompanies.Location = New System.Drawing.Point(0, 0)
        Me.DataGridCompanies.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DataGridCompanies.MultiSelect = False
        Me.DataGridCompanies.Name = "DataGridCompanies"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridCompanies.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridCompanies.RowHeadersVisible = False
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(216, Byte), Integer))
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridCompanies.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridCompanies.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridCompanies.Size = New System.Drawing.Size(995, 105)
        Me.DataGridCompanies.TabIndex = 2
        '
        'SelectedColumn
        '
        Me.SelectedColumn.DataPropertyName = "Selected"
        Me.SelectedColumn.HeaderText = "Selected"
        Me.SelectedColumn.Name = "SelectedColumn"
        '
        'CompanyNameColumn
        '
        Me.CompanyNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CompanyNameColumn.DataPropertyName = "Company Name"
        Me.CompanyNameColumn.FillWeight = 38.14433!
        Me.CompanyNameColumn.HeaderText = "Company Name"
        Me.CompanyNameColumn.Name = "CompanyNameColumn"
        Me.CompanyNameColumn.ReadOnly = True
        '
        'DataPathColumn
        '
        Me.DataPathColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataPathColumn.DataPropertyName = "Data Path"
        Me.DataPathColumn.FillWeight = 61.85567!
        Me.DataPathColumn.HeaderText = "Data Path"
        Me.DataPathColumn.Name = "DataPathColumn"
        Me.DataPathColumn.ReadOnly = True
        '
        'LblSage50Company
        '
        Me.LblSage50Company.AutoSize = True
        Me.LblSage50Company.Location = New System.Drawing.Point(2, -17)
        Me.LblSage50Company.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblSage50Company.Name = "LblSage50Company"
        Me.LblSage50Company.Size = New System.Drawing.Size(128, 14)
        Me.LblSage50Company.TabIndex = 0
        Me.LblSage50Company.Text = "Select Sage 50 Company"
        '
        'TabSelectImport
        '
        Me.TabSelectImport.BackColor = System.Drawing.Color.White
        Me.TabSelectImport.Controls.Add(Me.GroupBox12)
        Me.TabSelectImport.Controls.Add(Me.GroupBox11)
        Me.TabSelectImport.ForeColor = System.Drawing.Color.White
        Me.TabSelectImport.Location = New System.Drawing.Point(4, 27)
        Me.TabSelectImport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabSelectImport.Name = "TabSelectImport"
        Me.TabSelectImport.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabSelectImport.Size = New System.Drawing.Size(1021, 361)
        Me.TabSelectImport.TabIndex = 5
        Me.TabSelectImport.Text = "Select Import"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.ChkBoxStock)
        Me.GroupBox12.Controls.Add(Me.ChkBoxPriceListLinkCustomers)
        Me.GroupBox12.Controls.Add(Me.ChkBoxPriceList)
        Me.GroupBox12.Controls.Add(Me.Button1)
        Me.GroupBox12.Controls.Add(Me.ChkBoxBOM)
        Me.GroupBox12.Controls.Add(Me.ChkBoxBelvelia)
        Me.GroupBox12.Controls.Add(Me.ChkBoxNCALL)
        Me.GroupBox12.Controls.Add(Me.ChkBoxDirectDebit)
        Me.GroupBox12.Controls.Add(Me.ChkBoxCustomer)
        Me.GroupBox12.Controls.Add(Me.ChkBoxPurchaseOrder)
        Me.GroupBox12.Controls.Add(Me.ChkBoxSalesOrder)
        Me.GroupBox12.Controls.Add(Me.ChKBoxTransimport)
        Me.GroupBox12.Controls.Add(Me.ChKBoxInvoice)
        Me.GroupBox12.Controls.Add(Me.ChkBoxSupplier)
        Me.GroupBox12.Controls.Add(Me.Label7)
        Me.GroupBox12.Location = New System.Drawing.Point(178, 17)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox12.Size = New System.Drawing.Size(836, 303)
        Me.GroupBox12.TabIndex = 11
        Me.GroupBox12.TabStop = False
        '
        'ChkBoxStock
        '
        Me.ChkBoxStock.AutoSize = True
        Me.ChkBoxStock.Enabled = False
        Me.ChkBoxStock.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxStock.Location = New System.Drawing.Point(361, 49)
        Me.ChkBoxStock.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxStock.Name = "ChkBoxStock"
        Me.ChkBoxStock.Size = New System.Drawing.Size(85, 18)
        Me.ChkBoxStock.TabIndex = 25
        Me.ChkBoxStock.Text = "Stock Import"
        Me.ChkBoxStock.UseVisualStyleBackColor = True
        Me.ChkBoxStock.Visible = False
        '
        'ChkBoxPriceListLinkCustomers
        '
        Me.ChkBoxPriceListLinkCustomers.AutoSize = True
        Me.ChkBoxPriceListLinkCustomers.Enabled = False
        Me.ChkBoxPriceListLinkCustomers.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxPriceListLinkCustomers.Location = New System.Drawing.Point(362, 184)
        Me.ChkBoxPriceListLinkCustomers.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxPriceListLinkCustomers.Name = "ChkBoxPriceListLinkCustomers"
        Me.ChkBoxPriceListLinkCustomers.Size = New System.Drawing.Size(147, 18)
        Me.ChkBoxPriceListLinkCustomers.TabIndex = 24
        Me.ChkBoxPriceListLinkCustomers.Text = "Price List Link Customers"
        Me.ChkBoxPriceListLinkCustomers.UseVisualStyleBackColor = True
        Me.ChkBoxPriceListLinkCustomers.Visible = False
        '
        'ChkBoxPriceList
        '
        Me.ChkBoxPriceList.AutoSize = True
        Me.ChkBoxPriceList.Enabled = False
        Me.ChkBoxPriceList.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxPriceList.Location = New System.Drawing.Point(362, 155)
        Me.ChkBoxPriceList.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxPriceList.Name = "ChkBoxPriceList"
        Me.ChkBoxPriceList.Size = New System.Drawing.Size(102, 18)
        Me.ChkBoxPriceList.TabIndex = 23
        Me.ChkBoxPriceList.Text = "Price List Import"
        Me.ChkBoxPriceList.UseVisualStyleBackColor = True
        Me.ChkBoxPriceList.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(362, 219)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(78, 25)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "&Sales Order "
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'ChkBoxBOM
        '
        Me.ChkBoxBOM.AutoSize = True
        Me.ChkBoxBOM.Enabled = False
        Me.ChkBoxBOM.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxBOM.Location = New System.Drawing.Point(362, 73)
        Me.ChkBoxBOM.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxBOM.Name = "ChkBoxBOM"
        Me.ChkBoxBOM.Size = New System.Drawing.Size(81, 18)
        Me.ChkBoxBOM.TabIndex = 21
        Me.ChkBoxBOM.Text = "BOM Import"
        Me.ChkBoxBOM.UseVisualStyleBackColor = True
        Me.ChkBoxBOM.Visible = False
        '
        'ChkBoxBelvelia
        '
        Me.ChkBoxBelvelia.AutoSize = True
        Me.ChkBoxBelvelia.Enabled = False
        Me.ChkBoxBelvelia.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxBelvelia.Location = New System.Drawing.Point(362, 109)
        Me.ChkBoxBelvelia.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxBelvelia.Name = "ChkBoxBelvelia"
        Me.ChkBoxBelvelia.Size = New System.Drawing.Size(192, 18)
        Me.ChkBoxBelvelia.TabIndex = 20
        Me.ChkBoxBelvelia.Text = "Customer Receipts and allocations"
        Me.ChkBoxBelvelia.UseVisualStyleBackColor = True
        Me.ChkBoxBelvelia.Visible = False
        '
        'ChkBoxNCALL
        '
        Me.ChkBoxNCALL.AutoSize = True
        Me.ChkBoxNCALL.Enabled = False
        Me.ChkBoxNCALL.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxNCALL.Location = New System.Drawing.Point(50, 251)
        Me.ChkBoxNCALL.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxNCALL.Name = "ChkBoxNCALL"
        Me.ChkBoxNCALL.Size = New System.Drawing.Size(81, 18)
        Me.ChkBoxNCALL.TabIndex = 19
        Me.ChkBoxNCALL.Text = "nCall Import"
        Me.ChkBoxNCALL.UseVisualStyleBackColor = True
        '
        'ChkBoxDirectDebit
        '
        Me.ChkBoxDirectDebit.AutoSize = True
        Me.ChkBoxDirectDebit.Enabled = False
        Me.ChkBoxDirectDebit.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxDirectDebit.Location = New System.Drawing.Point(50, 226)
        Me.ChkBoxDirectDebit.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxDirectDebit.Name = "ChkBoxDirectDebit"
        Me.ChkBoxDirectDebit.Size = New System.Drawing.Size(116, 18)
        Me.ChkBoxDirectDebit.TabIndex = 18
        Me.ChkBoxDirectDebit.Text = "Direct Debit Import "
        Me.ChkBoxDirectDebit.UseVisualStyleBackColor = True
        '
        'ChkBoxCustomer
        '
        Me.ChkBoxCustomer.AutoSize = True
        Me.ChkBoxCustomer.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxCustomer.Location = New System.Drawing.Point(50, 51)
        Me.ChkBoxCustomer.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxCustomer.Name = "ChkBoxCustomer"
        Me.ChkBoxCustomer.Size = New System.Drawing.Size(104, 18)
        Me.ChkBoxCustomer.TabIndex = 17
        Me.ChkBoxCustomer.Text = "Customer Import"
        Me.ChkBoxCustomer.UseVisualStyleBackColor = True
        '
        'ChkBoxPurchaseOrder
        '
        Me.ChkBoxPurchaseOrder.AutoSize = True
        Me.ChkBoxPurchaseOrder.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxPurchaseOrder.Location = New System.Drawing.Point(50, 180)
        Me.ChkBoxPurchaseOrder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxPurchaseOrder.Name = "ChkBoxPurchaseOrder"
        Me.ChkBoxPurchaseOrder.Size = New System.Drawing.Size(182, 18)
        Me.ChkBoxPurchaseOrder.TabIndex = 16
        Me.ChkBoxPurchaseOrder.Text = "Purchase Order Import(POPPort)"
        Me.ChkBoxPurchaseOrder.UseVisualStyleBackColor = True
        '
        'ChkBoxSalesOrder
        '
        Me.ChkBoxSalesOrder.AutoSize = True
        Me.ChkBoxSalesOrder.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxSalesOrder.Location = New System.Drawing.Point(50, 155)
        Me.ChkBoxSalesOrder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxSalesOrder.Name = "ChkBoxSalesOrder"
        Me.ChkBoxSalesOrder.Size = New System.Drawing.Size(164, 18)
        Me.ChkBoxSalesOrder.TabIndex = 15
        Me.ChkBoxSalesOrder.Text = "Sales Order Import(SOPPort)"
        Me.ChkBoxSalesOrder.UseVisualStyleBackColor = True
        '
        'ChKBoxTransimport
        '
        Me.ChKBoxTransimport.AutoSize = True
        Me.ChKBoxTransimport.ForeColor = System.Drawing.Color.Black
        Me.ChKBoxTransimport.Location = New System.Drawing.Point(50, 109)
        Me.ChKBoxTransimport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChKBoxTransimport.Name = "ChKBoxTransimport"
        Me.ChKBoxTransimport.Size = New System.Drawing.Size(179, 18)
        Me.ChKBoxTransimport.TabIndex = 14
        Me.ChKBoxTransimport.Text = "Audit Transaction (TransImport)"
        Me.ChKBoxTransimport.UseVisualStyleBackColor = True
        '
        'ChKBoxInvoice
        '
        Me.ChKBoxInvoice.AutoSize = True
        Me.ChKBoxInvoice.ForeColor = System.Drawing.Color.Black
        Me.ChKBoxInvoice.Location = New System.Drawing.Point(50, 132)
        Me.ChKBoxInvoice.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChKBoxInvoice.Name = "ChKBoxInvoice"
        Me.ChKBoxInvoice.Size = New System.Drawing.Size(136, 18)
        Me.ChKBoxInvoice.TabIndex = 13
        Me.ChKBoxInvoice.Text = "Invoice Import(INVPort)"
        Me.ChKBoxInvoice.UseVisualStyleBackColor = True
        '
        'ChkBoxSupplier
        '
        Me.ChkBoxSupplier.AutoSize = True
        Me.ChkBoxSupplier.ForeColor = System.Drawing.Color.Black
        Me.ChkBoxSupplier.Location = New System.Drawing.Point(50, 73)
        Me.ChkBoxSupplier.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ChkBoxSupplier.Name = "ChkBoxSupplier"
        Me.ChkBoxSupplier.Size = New System.Drawing.Size(97, 18)
        Me.ChkBoxSupplier.TabIndex = 12
        Me.ChkBoxSupplier.Text = "Supplier Import"
        Me.ChkBoxSupplier.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(47, 19)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Select Import Type"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.PictureBox6)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 17)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(10, 3, 20, 54)
        Me.GroupBox11.Size = New System.Drawing.Size(166, 303)
        Me.GroupBox11.TabIndex = 10
        Me.GroupBox11.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox6.ErrorImage = Global.EllaZo.My.Resources.Resources.ObteTra1
        Me.PictureBox6.Image = Global.EllaZo.My.Resources.Resources.TalteVio_Import_Routines_Stage_1
        Me.PictureBox6.Location = New System.Drawing.Point(10, 16)
        Me.PictureBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(136, 233)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 2
        Me.PictureBox6.TabStop = False
        '
        'TabSelectFileToImport
        '
        Me.TabSelectFileToImport.BackColor = System.Drawing.Color.White
        Me.TabSelectFileToImport.Controls.Add(Me.GroupBox2)
        Me.TabSelectFileToImport.Controls.Add(Me.GroupBox1)
        Me.TabSelectFileToImport.Controls.Add(Me.LinkLabel2)
        Me.TabSelectFileToImport.Location = New System.Drawing.Point(4, 27)
        Me.TabSelectFileToImport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabSelectFileToImport.Name = "TabSelectFileToImport"
        Me.TabSelectFileToImport.Size = New System.Drawing.Size(1021, 361)
        Me.TabSelectFileToImport.TabIndex = 2
        Me.TabSelectFileToImport.Text = "Select File To Import"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.BttnBrowse)
        Me.GroupBox2.Controls.Add(Me.LblImportFile)
        Me.GroupBox2.Controls.Add(Me.TxtFileToImport)
        Me.GroupBox2.Controls.Add(Me.DataGridContacts)
        Me.GroupBox2.Location = New System.Drawing.Point(178, 17)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(761, 303)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'BttnBrowse
        '
        Me.BttnBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BttnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BttnBrowse.ForeColor = System.Drawing.Color.Black
        Me.BttnBrowse.Location = New System.Drawing.Point(691, 70)
        Me.BttnBrowse.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BttnBrowse.Name = "BttnBrowse"
        Me.BttnBrowse.Size = New System.Drawing.Size(56, 29)
        Me.BttnBrowse.TabIndex = 12
        Me.BttnBrowse.Text = "Browse"
        Me.BttnBrowse.UseVisualStyleBackColor = False
        '
        'LblImportFile
        '
        Me.LblImportFile.AutoSize = True
        Me.LblImportFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblImportFile.ForeColor = System.Drawing.Color.Black
        Me.LblImportFile.Location = New System.Drawing.Point(47, 33)
        Me.LblImportFile.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblImportFile.Name = "LblImportFile"
        Me.LblImportFile.Size = New System.Drawing.Size(106, 13)
        Me.LblImportFile.TabIndex = 10
        Me.LblImportFile.Text = "Select Import File"
        '
        'TxtFileToImport
        '
        Me.TxtFileToImport.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFileToImport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFileToImport.Location = New System.Drawing.Point(50, 73)
        Me.TxtFileToImport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtFileToImport.Name = "TxtFileToImport"
        Me.TxtFileToImport.Size = New System.Drawing.Size(635, 20)
        Me.TxtFileToImport.TabIndex = 9
        '
        'DataGridContacts
        '
        Me.DataGridContacts.AllowUserToAddRows = False
        Me.DataGridContacts.AllowUserToDeleteRows = False
        Me.DataGridContacts.BackgroundColor = System.Drawing.Color.White
        Me.DataGridContacts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridContacts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridContacts.GridColor = System.Drawing.Color.White
        Me.DataGridContacts.Location = New System.Drawing.Point(6, 17)
        Me.DataGridContacts.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DataGridContacts.Name = "DataGridContacts"
        Me.DataGridContacts.Size = New System.Drawing.Size(749, 250)
        Me.DataGridContacts.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 17)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(10, 3, 20, 54)
        Me.GroupBox1.Size = New System.Drawing.Size(166, 303)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.ErrorImage = Nothing
        Me.PictureBox2.Image = Global.EllaZo.My.Resources.Resources.TalteVio_Import_Routines_Stage_2
        Me.PictureBox2.Location = New System.Drawing.Point(10, 16)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(136, 233)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(904, 3)
        Me.LinkLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(28, 14)
        Me.LinkLabel2.TabIndex = 7
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Help"
        Me.LinkLabel2.Visible = False
        '
        'TabViewValidationResults
        '
        Me.TabViewValidationResults.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabViewValidationResults.Controls.Add(Me.GroupBox4)
        Me.TabViewValidationResults.Controls.Add(Me.GroupBox3)
        Me.TabViewValidationResults.Controls.Add(Me.LinkLabel3)
        Me.TabViewValidationResults.Location = New System.Drawing.Point(4, 27)
        Me.TabViewValidationResults.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabViewValidationResults.Name = "TabViewValidationResults"
        Me.TabViewValidationResults.Size = New System.Drawing.Size(1021, 361)
        Me.TabViewValidationResults.TabIndex = 3
        Me.TabViewValidationResults.Text = "View Validation Results"
        Me.TabViewValidationResults.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LblRecordCounter)
        Me.GroupBox4.Controls.Add(Me.DataGridValidation)
        Me.GroupBox4.Controls.Add(Me.LblSummary)
        Me.GroupBox4.Location = New System.Drawing.Point(178, 17)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(786, 303)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        '
        'LblRecordCounter
        '
        Me.LblRecordCounter.AutoSize = True
        Me.LblRecordCounter.Location = New System.Drawing.Point(247, 31)
        Me.LblRecordCounter.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblRecordCounter.Name = "LblRecordCounter"
        Me.LblRecordCounter.Size = New System.Drawing.Size(85, 14)
        Me.LblRecordCounter.TabIndex = 16
        Me.LblRecordCounter.Text = "                          "
        '
        'DataGridValidation
        '
        Me.DataGridValidation.AllowUserToAddRows = False
        Me.DataGridValidation.AllowUserToDeleteRows = False
        Me.DataGridValidation.AllowUserToResizeRows = False
        Me.DataGridValidation.BackgroundColor = System.Drawing.Color.White
        Me.DataGridValidation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(77, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(83, Byte), Integer))
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridValidation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridValidation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridValidation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colValidationErrorMessage, Me.colValidationRow, Me.colVaidationColumn})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(216, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridValidation.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridValidation.EnableHeadersVisualStyles = False
        Me.DataGridValidation.Location = New System.Drawing.Point(10, 49)
        Me.DataGridValidation.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DataGridValidation.Name = "DataGridValidation"
        Me.DataGridValidation.ReadOnly = True
        Me.DataGridValidation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(77, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(83, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridValidation.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridValidation.RowHeadersVisible = False
        Me.DataGridValidation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridValidation.Size = New System.Drawing.Size(714, 235)
        Me.DataGridValidation.TabIndex = 14
        '
        'colValidationErrorMessage
        '
        Me.colValidationErrorMessage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colValidationErrorMessage.DataPropertyName = "ErrorMessage"
        Me.colValidationErrorMessage.HeaderText = "Error Message"
        Me.colValidationErrorMessage.Name = "colValidationErrorMessage"
        Me.colValidationErrorMessage.ReadOnly = True
        '
        'colValidationRow
        '
        Me.colValidationRow.DataPropertyName = "Row"
        Me.colValidationRow.HeaderText = "Row"
        Me.colValidationRow.Name = "colValidationRow"
        Me.colValidationRow.ReadOnly = True
        '
        'colVaidationColumn
        '
        Me.colVaidationColumn.DataPropertyName = "Column"
        Me.colVaidationColumn.HeaderText = "Column"
        Me.colVaidationColumn.Name = "colVaidationColumn"
        Me.colVaidationColumn.ReadOnly = True
        '
        'LblSummary
        '
        Me.LblSummary.AutoSize = True
        Me.LblSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSummary.Location = New System.Drawing.Point(6, 17)
        Me.LblSummary.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblSummary.Name = "LblSummary"
        Me.LblSummary.Size = New System.Drawing.Size(57, 13)
        Me.LblSummary.TabIndex = 12
        Me.LblSummary.Text = "Summary"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox3)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 17)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(10, 3, 13, 54)
        Me.GroupBox3.Size = New System.Drawing.Size(166, 303)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox3.Image = Global.EllaZo.My.Resources.Resources.TalteVio_Import_Routines_Stage_3
        Me.PictureBox3.Location = New System.Drawing.Point(10, 16)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(143, 233)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 5
        Me.PictureBox3.TabStop = False
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(905, 2)
        Me.LinkLabel3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(28, 14)
        Me.LinkLabel3.TabIndex = 8
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Help"
        Me.LinkLabel3.Visible = False
        '
        'TabViewImportResults
        '
        Me.TabViewImportResults.BackColor = System.Drawing.Color.White
        Me.TabViewImportResults.Controls.Add(Me.GroupBox6)
        Me.TabViewImportResults.Controls.Add(Me.GroupBox5)
        Me.TabViewImportResults.Location = New System.Drawing.Point(4, 27)
        Me.TabViewImportResults.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabViewImportResults.Name = "TabViewImportResults"
        Me.TabViewImportResults.Size = New System.Drawing.Size(1021, 361)
        Me.TabViewImportResults.TabIndex = 4
        Me.TabViewImportResults.Text = "View Import Results"
        Me.TabViewImportResults.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.DataGridImport)
        Me.GroupBox6.Controls.Add(Me.LbLImportSummaryText)
        Me.GroupBox6.Location = New System.Drawing.Point(178, 17)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox6.Size = New System.Drawing.Size(786, 303)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        '
        'DataGridImport
        '
        Me.DataGridImport.AllowUserToAddRows = False
        Me.DataGridImport.AllowUserToDeleteRows = False
        Me.DataGridImport.AllowUserToResizeRows = False
        Me.DataGridImport.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(77, Byte), Integer), CType(CType(79, Byte), Integer), CType(CType(83, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridImport.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(216, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.ControlDarkDark
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridImport.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridImport.EnableHeadersVisualStyles = False
        Me.DataGridImport.Location = New System.Drawing.Point(14, 49)
        Me.DataGridImport.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DataGridImport.Name = "DataGridImport"
        Me.DataGridImport.ReadOnly = True
        Me.DataGridImport.RowHeadersVisible = False
        Me.DataGridImport.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridImport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridImport.Size = New System.Drawing.Size(714, 235)
        Me.DataGridImport.TabIndex = 15
        '
        'LbLImportSummaryText
        '
        Me.LbLImportSummaryText.AutoSize = True
        Me.LbLImportSummaryText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLImportSummaryText.Location = New System.Drawing.Point(11, 17)
        Me.LbLImportSummaryText.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LbLImportSummaryText.Name = "LbLImportSummaryText"
        Me.LbLImportSummaryText.Size = New System.Drawing.Size(57, 13)
        Me.LbLImportSummaryText.TabIndex = 1
        Me.LbLImportSummaryText.Text = "Summary"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PictureBox5)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 17)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(10, 3, 20, 54)
        Me.GroupBox5.Size = New System.Drawing.Size(166, 303)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.White
        Me.PictureBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox5.ErrorImage = Nothing
        Me.PictureBox5.Image = Global.EllaZo.My.Resources.Resources.TalteVio_Import_Routines_Stage_4
        Me.PictureBox5.Location = New System.Drawing.Point(10, 16)
        Me.PictureBox5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(136, 233)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 1
        Me.PictureBox5.TabStop = False
        '
        'TabBatchImportRoutine
        '
        Me.TabBatchImportRoutine.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabBatchImportRoutine.Controls.Add(Me.GrpSelectCriteria2)
        Me.TabBatchImportRoutine.Location = New System.Drawing.Point(4, 27)
        Me.TabBatchImportRoutine.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabBatchImportRoutine.Name = "TabBatchImportRoutine"
        Me.TabBatchImportRoutine.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabBatchImportRoutine.Size = New System.Drawing.Size(1021, 361)
        Me.TabBatchImportRoutine.TabIndex = 1
        Me.TabBatchImportRoutine.Text = "Batch Processing Control"
        Me.TabBatchImportRoutine.UseVisualStyleBackColor = True
        '
        'GrpSelectCriteria2
        '
        Me.GrpSelectCriteria2.Controls.Add(Me.Label18)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxBOMFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.lblCountDown)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label6)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxStockFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.resetCountersButton)
        Me.GrpSelectCriteria2.Controls.Add(Me.lblNumberOfFailedFilesQty)
        Me.GrpSelectCriteria2.Controls.Add(Me.lblNumberOfSuccessfulFilesQty)
        Me.GrpSelectCriteria2.Controls.Add(Me.lblNumberOfFilesProcessedQty)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label16)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label15)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label14)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxNCALLFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label12)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label13)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxDirectDebitFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxInvoiceFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label3)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label10)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxPurchaseOrderFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label11)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxSalesOrderFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label8)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxTransactionFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label5)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxSupplierFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label4)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxCustomerFolder)
        Me.GrpSelectCriteria2.Controls.Add(Me.Btn_Browse_Success)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label2)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxSuccessPath)
        Me.GrpSelectCriteria2.Controls.Add(Me.Btn_Browse_Failed)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label1)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxFailedPath)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label19)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxInterval)
        Me.GrpSelectCriteria2.Controls.Add(Me.Btn_Browse_Import)
        Me.GrpSelectCriteria2.Controls.Add(Me.Label17)
        Me.GrpSelectCriteria2.Controls.Add(Me.TxtBoxImportPath)
        Me.GrpSelectCriteria2.Controls.Add(Me.ListBoxBatchResults)
        Me.GrpSelectCriteria2.Location = New System.Drawing.Point(8, 12)
        Me.GrpSelectCriteria2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSelectCriteria2.Name = "GrpSelectCriteria2"
        Me.GrpSelectCriteria2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSelectCriteria2.Size = New System.Drawing.Size(1006, 328)
        Me.GrpSelectCriteria2.TabIndex = 2
        Me.GrpSelectCriteria2.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(777, 136)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(30, 14)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "BOM"
        '
        'TxtBoxBOMFolder
        '
        Me.TxtBoxBOMFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxBOMFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxBOMFolder.Location = New System.Drawing.Point(833, 133)
        Me.TxtBoxBOMFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxBOMFolder.Name = "TxtBoxBOMFolder"
        Me.TxtBoxBOMFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxBOMFolder.TabIndex = 30
        '
        'lblCountDown
        '
        Me.lblCountDown.AutoSize = True
        Me.lblCountDown.Location = New System.Drawing.Point(753, 208)
        Me.lblCountDown.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCountDown.Name = "lblCountDown"
        Me.lblCountDown.Size = New System.Drawing.Size(118, 14)
        Me.lblCountDown.TabIndex = 16
        Me.lblCountDown.Text = "                                     "
        Me.lblCountDown.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(537, 140)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 14)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Stock"
        '
        'TxtBoxStockFolder
        '
        Me.TxtBoxStockFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxStockFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxStockFolder.Location = New System.Drawing.Point(634, 136)
        Me.TxtBoxStockFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxStockFolder.Name = "TxtBoxStockFolder"
        Me.TxtBoxStockFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxStockFolder.TabIndex = 29
        '
        'resetCountersButton
        '
        Me.resetCountersButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.resetCountersButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.resetCountersButton.ForeColor = System.Drawing.Color.Black
        Me.resetCountersButton.Location = New System.Drawing.Point(937, 285)
        Me.resetCountersButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.resetCountersButton.Name = "resetCountersButton"
        Me.resetCountersButton.Size = New System.Drawing.Size(50, 25)
        Me.resetCountersButton.TabIndex = 54
        Me.resetCountersButton.Text = "Reset"
        Me.resetCountersButton.UseVisualStyleBackColor = False
        '
        'lblNumberOfFailedFilesQty
        '
        Me.lblNumberOfFailedFilesQty.AutoSize = True
        Me.lblNumberOfFailedFilesQty.Location = New System.Drawing.Point(904, 295)
        Me.lblNumberOfFailedFilesQty.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNumberOfFailedFilesQty.Name = "lblNumberOfFailedFilesQty"
        Me.lblNumberOfFailedFilesQty.Size = New System.Drawing.Size(13, 14)
        Me.lblNumberOfFailedFilesQty.TabIndex = 53
        Me.lblNumberOfFailedFilesQty.Text = "0"
        '
        'lblNumberOfSuccessfulFilesQty
        '
        Me.lblNumberOfSuccessfulFilesQty.AutoSize = True
        Me.lblNumberOfSuccessfulFilesQty.Location = New System.Drawing.Point(904, 265)
        Me.lblNumberOfSuccessfulFilesQty.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNumberOfSuccessfulFilesQty.Name = "lblNumberOfSuccessfulFilesQty"
        Me.lblNumberOfSuccessfulFilesQty.Size = New System.Drawing.Size(13, 14)
        Me.lblNumberOfSuccessfulFilesQty.TabIndex = 52
        Me.lblNumberOfSuccessfulFilesQty.Text = "0"
        '
        'lblNumberOfFilesProcessedQty
        '
        Me.lblNumberOfFilesProcessedQty.AutoSize = True
        Me.lblNumberOfFilesProcessedQty.Location = New System.Drawing.Point(904, 235)
        Me.lblNumberOfFilesProcessedQty.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNumberOfFilesProcessedQty.Name = "lblNumberOfFilesProcessedQty"
        Me.lblNumberOfFilesProcessedQty.Size = New System.Drawing.Size(13, 14)
        Me.lblNumberOfFilesProcessedQty.TabIndex = 51
        Me.lblNumberOfFilesProcessedQty.Text = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(753, 295)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(115, 14)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "Number of files failed :"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(753, 265)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(143, 14)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Number of files successful :"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(753, 235)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(141, 14)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "Number of files processed :"
        '
        'TxtBoxNCALLFolder
        '
        Me.TxtBoxNCALLFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxNCALLFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxNCALLFolder.Location = New System.Drawing.Point(399, 184)
        Me.TxtBoxNCALLFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxNCALLFolder.Name = "TxtBoxNCALLFolder"
        Me.TxtBoxNCALLFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxNCALLFolder.TabIndex = 36
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(330, 187)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 14)
        Me.Label12.TabIndex = 47
        Me.Label12.Text = "nCall"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(119, 187)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 14)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "Direct Debit"
        '
        'TxtBoxDirectDebitFolder
        '
        Me.TxtBoxDirectDebitFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxDirectDebitFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxDirectDebitFolder.Location = New System.Drawing.Point(192, 184)
        Me.TxtBoxDirectDebitFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxDirectDebitFolder.Name = "TxtBoxDirectDebitFolder"
        Me.TxtBoxDirectDebitFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxDirectDebitFolder.TabIndex = 35
        '
        'TxtBoxInvoiceFolder
        '
        Me.TxtBoxInvoiceFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxInvoiceFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxInvoiceFolder.Location = New System.Drawing.Point(833, 159)
        Me.TxtBoxInvoiceFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxInvoiceFolder.Name = "TxtBoxInvoiceFolder"
        Me.TxtBoxInvoiceFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxInvoiceFolder.TabIndex = 34
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(777, 161)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 14)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "Invoice"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(537, 167)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 14)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "Purchase Order"
        '
        'TxtBoxPurchaseOrderFolder
        '
        Me.TxtBoxPurchaseOrderFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxPurchaseOrderFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxPurchaseOrderFolder.Location = New System.Drawing.Point(634, 159)
        Me.TxtBoxPurchaseOrderFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxPurchaseOrderFolder.Name = "TxtBoxPurchaseOrderFolder"
        Me.TxtBoxPurchaseOrderFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxPurchaseOrderFolder.TabIndex = 33
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(330, 166)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 14)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "Sales Order"
        '
        'TxtBoxSalesOrderFolder
        '
        Me.TxtBoxSalesOrderFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxSalesOrderFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxSalesOrderFolder.Location = New System.Drawing.Point(399, 160)
        Me.TxtBoxSalesOrderFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxSalesOrderFolder.Name = "TxtBoxSalesOrderFolder"
        Me.TxtBoxSalesOrderFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxSalesOrderFolder.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(119, 166)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 14)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Transaction"
        '
        'TxtBoxTransactionFolder
        '
        Me.TxtBoxTransactionFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxTransactionFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxTransactionFolder.Location = New System.Drawing.Point(192, 161)
        Me.TxtBoxTransactionFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxTransactionFolder.Name = "TxtBoxTransactionFolder"
        Me.TxtBoxTransactionFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxTransactionFolder.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(330, 141)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 14)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Supplier"
        '
        'TxtBoxSupplierFolder
        '
        Me.TxtBoxSupplierFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxSupplierFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxSupplierFolder.Location = New System.Drawing.Point(399, 137)
        Me.TxtBoxSupplierFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxSupplierFolder.Name = "TxtBoxSupplierFolder"
        Me.TxtBoxSupplierFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxSupplierFolder.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(119, 139)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 14)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Customer"
        '
        'TxtBoxCustomerFolder
        '
        Me.TxtBoxCustomerFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxCustomerFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxCustomerFolder.Location = New System.Drawing.Point(192, 137)
        Me.TxtBoxCustomerFolder.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxCustomerFolder.Name = "TxtBoxCustomerFolder"
        Me.TxtBoxCustomerFolder.Size = New System.Drawing.Size(96, 20)
        Me.TxtBoxCustomerFolder.TabIndex = 27
        '
        'Btn_Browse_Success
        '
        Me.Btn_Browse_Success.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Btn_Browse_Success.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Browse_Success.ForeColor = System.Drawing.Color.Black
        Me.Btn_Browse_Success.Location = New System.Drawing.Point(937, 77)
        Me.Btn_Browse_Success.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Btn_Browse_Success.Name = "Btn_Browse_Success"
        Me.Btn_Browse_Success.Size = New System.Drawing.Size(56, 25)
        Me.Btn_Browse_Success.TabIndex = 6
        Me.Btn_Browse_Success.Text = "Browse"
        Me.Btn_Browse_Success.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(17, 83)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 14)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Success Path"
        '
        'TxtBoxSuccessPath
        '
        Me.TxtBoxSuccessPath.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxSuccessPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxSuccessPath.Location = New System.Drawing.Point(116, 77)
        Me.TxtBoxSuccessPath.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxSuccessPath.Name = "TxtBoxSuccessPath"
        Me.TxtBoxSuccessPath.Size = New System.Drawing.Size(815, 20)
        Me.TxtBoxSuccessPath.TabIndex = 5
        '
        'Btn_Browse_Failed
        '
        Me.Btn_Browse_Failed.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Btn_Browse_Failed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Browse_Failed.ForeColor = System.Drawing.Color.Black
        Me.Btn_Browse_Failed.Location = New System.Drawing.Point(937, 49)
        Me.Btn_Browse_Failed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Btn_Browse_Failed.Name = "Btn_Browse_Failed"
        Me.Btn_Browse_Failed.Size = New System.Drawing.Size(56, 25)
        Me.Btn_Browse_Failed.TabIndex = 4
        Me.Btn_Browse_Failed.Text = "Browse"
        Me.Btn_Browse_Failed.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(17, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 14)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Failed Path"
        '
        'TxtBoxFailedPath
        '
        Me.TxtBoxFailedPath.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxFailedPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxFailedPath.Location = New System.Drawing.Point(116, 49)
        Me.TxtBoxFailedPath.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxFailedPath.Name = "TxtBoxFailedPath"
        Me.TxtBoxFailedPath.Size = New System.Drawing.Size(815, 20)
        Me.TxtBoxFailedPath.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(17, 139)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(74, 14)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Import Interval"
        '
        'TxtBoxInterval
        '
        Me.TxtBoxInterval.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxInterval.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxInterval.Location = New System.Drawing.Point(20, 160)
        Me.TxtBoxInterval.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxInterval.Name = "TxtBoxInterval"
        Me.TxtBoxInterval.Size = New System.Drawing.Size(79, 20)
        Me.TxtBoxInterval.TabIndex = 7
        '
        'Btn_Browse_Import
        '
        Me.Btn_Browse_Import.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Btn_Browse_Import.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Browse_Import.ForeColor = System.Drawing.Color.Black
        Me.Btn_Browse_Import.Location = New System.Drawing.Point(937, 21)
        Me.Btn_Browse_Import.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Btn_Browse_Import.Name = "Btn_Browse_Import"
        Me.Btn_Browse_Import.Size = New System.Drawing.Size(56, 25)
        Me.Btn_Browse_Import.TabIndex = 2
        Me.Btn_Browse_Import.Text = "Browse"
        Me.Btn_Browse_Import.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(17, 27)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 14)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Import Path"
        '
        'TxtBoxImportPath
        '
        Me.TxtBoxImportPath.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBoxImportPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBoxImportPath.Location = New System.Drawing.Point(116, 21)
        Me.TxtBoxImportPath.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBoxImportPath.Name = "TxtBoxImportPath"
        Me.TxtBoxImportPath.Size = New System.Drawing.Size(815, 20)
        Me.TxtBoxImportPath.TabIndex = 1
        '
        'ListBoxBatchResults
        '
        Me.ListBoxBatchResults.FormattingEnabled = True
        Me.ListBoxBatchResults.ItemHeight = 14
        Me.ListBoxBatchResults.Location = New System.Drawing.Point(20, 208)
        Me.ListBoxBatchResults.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ListBoxBatchResults.Name = "ListBoxBatchResults"
        Me.ListBoxBatchResults.Size = New System.Drawing.Size(728, 102)
        Me.ListBoxBatchResults.TabIndex = 35
        Me.ListBoxBatchResults.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(913, 2)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(28, 14)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Help"
        '
        'OpenImportFile
        '
        Me.OpenImportFile.FileName = "OpenImportFile"
        '
        'CountDownTimer
        '
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(857, 2)
        Me.LinkLabel4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(36, 14)
        Me.LinkLabel4.TabIndex = 17
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "About"
        '
        'FrmObteTra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1027, 536)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.LblPrgBar)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.PrgBar)
        Me.Controls.Add(Me.TabCtlWizard)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.Name = "FrmObteTra"
        Me.Text = "TalteVio - Import Routines for Sage 50"
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.TabCtlWizard.ResumeLayout(False)
        Me.TabConnect.ResumeLayout(False)
        Me.TabConnect.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSelectImport.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSelectFileToImport.ResumeLayout(False)
        Me.TabSelectFileToImport.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabViewValidationResults.ResumeLayout(False)
        Me.TabViewValidationResults.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.DataGridValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabViewImportResults.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.DataGridImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabBatchImportRoutine.ResumeLayout(False)
        Me.GrpSelectCriteria2.ResumeLayout(False)
        Me.GrpSelectCriteria2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
