Partial Class frmBOMStructure
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBOMStructure))
        Me.GrpFileDtls = New System.Windows.Forms.GroupBox()
        Me.BtnBrowseForFile = New System.Windows.Forms.Button()
        Me.TxtDefaultLocation = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtNoOfHeadingLines = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.GrpSupplierGeneral = New System.Windows.Forms.GroupBox()
        Me.TXTBF49ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF49Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF50ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF50Qty = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.TXTBF47ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF47Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF48ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF48Qty = New System.Windows.Forms.TextBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.TXTBF45ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF45Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF46ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF46Qty = New System.Windows.Forms.TextBox()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.TXTBF43ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF43Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF44ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF44Qty = New System.Windows.Forms.TextBox()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.TXTBF41ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF41Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF42ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF42Qty = New System.Windows.Forms.TextBox()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.TXTBF39ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF39Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF40ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF40Qty = New System.Windows.Forms.TextBox()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.TXTBF37ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF37Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF38ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF38Qty = New System.Windows.Forms.TextBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.TXTBF35ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF35Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF36ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF36Qty = New System.Windows.Forms.TextBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.TXTBF33ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF33Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF34ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF34Qty = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.TXTBF31ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF31Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF32ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF32Qty = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.TXTBF29ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF29Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF30ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF30Qty = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.TXTBF27ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF27Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF28ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF28Qty = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.TXTBF25ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF25Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF26ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF26Qty = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.TXTBF23ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF23Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF24ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF24Qty = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TXTBF21ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF21Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF22ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF22Qty = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.TXTBF19ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF19Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF20ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF20Qty = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.TXTBF17ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF17Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF18ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF18Qty = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TXTBF15ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF15Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF16ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF16Qty = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TXTBF13ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF13Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF14ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF14Qty = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TXTBF11ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF11Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF12ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF12Qty = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TXTBF9ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF9Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF10ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF10Qty = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TXTBF7ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF7Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF8ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF8Qty = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TXTBF5ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF5Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF6ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF6Qty = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtBF3ProductCode = New System.Windows.Forms.TextBox()
        Me.TxtBF3Qty = New System.Windows.Forms.TextBox()
        Me.TXTBF4ProductCode = New System.Windows.Forms.TextBox()
        Me.TXTBF4Qty = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtBF1ProductCode = New System.Windows.Forms.TextBox()
        Me.TxtBF1Qty = New System.Windows.Forms.TextBox()
        Me.TxtBF2PRoductCode = New System.Windows.Forms.TextBox()
        Me.TxtBF2Qty = New System.Windows.Forms.TextBox()
        Me.TxtBFProductCode = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnRestoreFromFile = New System.Windows.Forms.Button()
        Me.BtnStoreToFile = New System.Windows.Forms.Button()
        Me.BtnBFCancel = New System.Windows.Forms.Button()
        Me.BtnBFSave = New System.Windows.Forms.Button()
        Me.GrpFileDtls.SuspendLayout()
        Me.GrpSupplierGeneral.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(7, 355)
        Me.GrpFileDtls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpFileDtls.Size = New System.Drawing.Size(1120, 36)
        Me.GrpFileDtls.TabIndex = 136
        Me.GrpFileDtls.TabStop = False
        '
        'BtnBrowseForFile
        '
        Me.BtnBrowseForFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBrowseForFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBrowseForFile.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowseForFile.Location = New System.Drawing.Point(1058, 7)
        Me.BtnBrowseForFile.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBrowseForFile.Name = "BtnBrowseForFile"
        Me.BtnBrowseForFile.Size = New System.Drawing.Size(56, 25)
        Me.BtnBrowseForFile.TabIndex = 120
        Me.BtnBrowseForFile.Text = "Browse"
        Me.BtnBrowseForFile.UseVisualStyleBackColor = False
        '
        'TxtDefaultLocation
        '
        Me.TxtDefaultLocation.Location = New System.Drawing.Point(503, 9)
        Me.TxtDefaultLocation.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtDefaultLocation.Name = "TxtDefaultLocation"
        Me.TxtDefaultLocation.Size = New System.Drawing.Size(549, 20)
        Me.TxtDefaultLocation.TabIndex = 49
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(382, 13)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(85, 14)
        Me.Label41.TabIndex = 119
        Me.Label41.Text = "Default Location"
        '
        'TxtNoOfHeadingLines
        '
        Me.TxtNoOfHeadingLines.Location = New System.Drawing.Point(140, 9)
        Me.TxtNoOfHeadingLines.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNoOfHeadingLines.Name = "TxtNoOfHeadingLines"
        Me.TxtNoOfHeadingLines.Size = New System.Drawing.Size(28, 20)
        Me.TxtNoOfHeadingLines.TabIndex = 48
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(13, 17)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(106, 14)
        Me.Label40.TabIndex = 117
        Me.Label40.Text = "No Of Heading Lines"
        '
        'GrpSupplierGeneral
        '
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF49ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF49Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF50ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF50Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label165)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label166)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label167)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label168)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF47ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF47Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF48ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF48Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label145)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label146)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label147)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label148)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF45ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF45Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF46ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF46Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label149)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label150)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label151)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label152)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label153)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF43ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF43Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF44ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF44Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label154)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label155)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label156)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label157)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label158)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label159)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label160)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label161)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label162)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label163)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label164)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF41ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF41Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF42ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF42Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label125)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label126)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label127)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label128)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF39ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF39Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF40ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF40Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label129)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label130)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label131)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label132)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label133)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF37ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF37Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF38ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF38Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label134)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label135)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label136)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label137)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label138)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label139)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label140)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label141)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label142)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label143)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label144)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label124)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF35ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF35Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF36ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF36Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label104)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label105)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label106)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label107)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF33ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF33Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF34ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF34Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label108)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label109)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label110)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label111)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label112)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF31ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF31Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF32ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF32Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label113)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label114)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label115)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label116)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label117)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label118)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label119)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label120)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label121)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label122)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label123)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF29ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF29Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF30ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF30Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label84)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label85)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label86)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label87)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF27ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF27Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF28ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF28Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label88)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label89)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label90)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label91)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label92)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF25ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF25Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF26ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF26Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label93)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label94)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label95)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label96)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label97)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label98)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label99)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label100)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label101)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label102)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label103)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF23ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF23Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF24ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF24Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label64)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label65)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label66)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label67)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF21ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF21Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF22ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF22Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label68)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label69)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label70)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label71)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label72)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF19ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF19Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF20ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF20Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label73)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label74)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label75)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label76)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label77)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label78)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label79)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label80)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label81)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label82)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label83)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF17ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF17Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF18ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF18Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label44)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label45)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label46)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label47)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF15ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF15Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF16ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF16Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label48)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label49)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label50)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label51)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label52)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF13ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF13Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF14ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF14Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label53)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label54)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label55)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label56)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label57)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label58)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label59)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label60)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label61)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label62)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label63)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF11ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF11Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF12ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF12Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label20)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label21)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label22)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label23)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF9ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF9Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF10ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF10Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label24)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label25)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label26)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label27)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label28)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF7ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF7Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF8ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF8Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label29)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label31)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label32)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label33)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label34)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label35)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label36)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label37)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label39)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label42)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label43)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF5ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF5Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF6ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF6Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label15)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label16)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label17)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label19)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBF3ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBF3Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF4ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TXTBF4Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label9)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label12)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label13)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label14)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label30)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBF1ProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBF1Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBF2PRoductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBF2Qty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtBFProductCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label38)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label18)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label11)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label10)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label8)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label7)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label6)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label5)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label4)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label3)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label2)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label1)
        Me.GrpSupplierGeneral.Location = New System.Drawing.Point(7, 6)
        Me.GrpSupplierGeneral.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierGeneral.Name = "GrpSupplierGeneral"
        Me.GrpSupplierGeneral.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierGeneral.Size = New System.Drawing.Size(1120, 343)
        Me.GrpSupplierGeneral.TabIndex = 133
        Me.GrpSupplierGeneral.TabStop = False
        Me.GrpSupplierGeneral.Text = "General Details"
        '
        'TXTBF49ProductCode
        '
        Me.TXTBF49ProductCode.Location = New System.Drawing.Point(1084, 33)
        Me.TXTBF49ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF49ProductCode.Name = "TXTBF49ProductCode"
        Me.TXTBF49ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF49ProductCode.TabIndex = 103
        '
        'TXTBF49Qty
        '
        Me.TXTBF49Qty.Location = New System.Drawing.Point(1084, 55)
        Me.TXTBF49Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF49Qty.Name = "TXTBF49Qty"
        Me.TXTBF49Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF49Qty.TabIndex = 104
        '
        'TXTBF50ProductCode
        '
        Me.TXTBF50ProductCode.Location = New System.Drawing.Point(1084, 78)
        Me.TXTBF50ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF50ProductCode.Name = "TXTBF50ProductCode"
        Me.TXTBF50ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF50ProductCode.TabIndex = 105
        '
        'TXTBF50Qty
        '
        Me.TXTBF50Qty.Location = New System.Drawing.Point(1084, 103)
        Me.TXTBF50Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF50Qty.Name = "TXTBF50Qty"
        Me.TXTBF50Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF50Qty.TabIndex = 106
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(1009, 35)
        Me.Label165.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(59, 14)
        Me.Label165.TabIndex = 426
        Me.Label165.Text = "Product 49"
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(1009, 110)
        Me.Label166.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(62, 14)
        Me.Label166.TabIndex = 425
        Me.Label166.Text = "Quantity 50"
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(1009, 86)
        Me.Label167.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(59, 14)
        Me.Label167.TabIndex = 424
        Me.Label167.Text = "Product 50"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(1009, 63)
        Me.Label168.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(62, 14)
        Me.Label168.TabIndex = 423
        Me.Label168.Text = "Quantity 49"
        '
        'TXTBF47ProductCode
        '
        Me.TXTBF47ProductCode.Location = New System.Drawing.Point(966, 225)
        Me.TXTBF47ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF47ProductCode.Name = "TXTBF47ProductCode"
        Me.TXTBF47ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF47ProductCode.TabIndex = 98
        '
        'TXTBF47Qty
        '
        Me.TXTBF47Qty.Location = New System.Drawing.Point(966, 247)
        Me.TXTBF47Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF47Qty.Name = "TXTBF47Qty"
        Me.TXTBF47Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF47Qty.TabIndex = 100
        '
        'TXTBF48ProductCode
        '
        Me.TXTBF48ProductCode.Location = New System.Drawing.Point(966, 272)
        Me.TXTBF48ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF48ProductCode.Name = "TXTBF48ProductCode"
        Me.TXTBF48ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF48ProductCode.TabIndex = 101
        '
        'TXTBF48Qty
        '
        Me.TXTBF48Qty.Location = New System.Drawing.Point(966, 295)
        Me.TXTBF48Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF48Qty.Name = "TXTBF48Qty"
        Me.TXTBF48Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF48Qty.TabIndex = 102
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(890, 229)
        Me.Label145.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(59, 14)
        Me.Label145.TabIndex = 418
        Me.Label145.Text = "Product 47"
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(890, 302)
        Me.Label146.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(62, 14)
        Me.Label146.TabIndex = 417
        Me.Label146.Text = "Quantity 48"
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(890, 279)
        Me.Label147.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(59, 14)
        Me.Label147.TabIndex = 416
        Me.Label147.Text = "Product 48"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(890, 255)
        Me.Label148.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(62, 14)
        Me.Label148.TabIndex = 415
        Me.Label148.Text = "Quantity 47"
        '
        'TXTBF45ProductCode
        '
        Me.TXTBF45ProductCode.Location = New System.Drawing.Point(966, 129)
        Me.TXTBF45ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF45ProductCode.Name = "TXTBF45ProductCode"
        Me.TXTBF45ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF45ProductCode.TabIndex = 94
        '
        'TXTBF45Qty
        '
        Me.TXTBF45Qty.Location = New System.Drawing.Point(966, 152)
        Me.TXTBF45Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF45Qty.Name = "TXTBF45Qty"
        Me.TXTBF45Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF45Qty.TabIndex = 95
        '
        'TXTBF46ProductCode
        '
        Me.TXTBF46ProductCode.Location = New System.Drawing.Point(966, 175)
        Me.TXTBF46ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF46ProductCode.Name = "TXTBF46ProductCode"
        Me.TXTBF46ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF46ProductCode.TabIndex = 96
        '
        'TXTBF46Qty
        '
        Me.TXTBF46Qty.Location = New System.Drawing.Point(966, 199)
        Me.TXTBF46Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF46Qty.Name = "TXTBF46Qty"
        Me.TXTBF46Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF46Qty.TabIndex = 97
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(890, 133)
        Me.Label149.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(59, 14)
        Me.Label149.TabIndex = 410
        Me.Label149.Text = "Product 45"
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(890, 207)
        Me.Label150.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(62, 14)
        Me.Label150.TabIndex = 409
        Me.Label150.Text = "Quantity 46"
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(890, 183)
        Me.Label151.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(59, 14)
        Me.Label151.TabIndex = 408
        Me.Label151.Text = "Product 46"
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(890, 160)
        Me.Label152.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(62, 14)
        Me.Label152.TabIndex = 407
        Me.Label152.Text = "Quantity 45"
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(920, 207)
        Me.Label153.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(10, 14)
        Me.Label153.TabIndex = 402
        Me.Label153.Text = " "
        '
        'TXTBF43ProductCode
        '
        Me.TXTBF43ProductCode.Location = New System.Drawing.Point(966, 33)
        Me.TXTBF43ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF43ProductCode.Name = "TXTBF43ProductCode"
        Me.TXTBF43ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF43ProductCode.TabIndex = 90
        '
        'TXTBF43Qty
        '
        Me.TXTBF43Qty.Location = New System.Drawing.Point(966, 55)
        Me.TXTBF43Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF43Qty.Name = "TXTBF43Qty"
        Me.TXTBF43Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF43Qty.TabIndex = 91
        '
        'TXTBF44ProductCode
        '
        Me.TXTBF44ProductCode.Location = New System.Drawing.Point(966, 78)
        Me.TXTBF44ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF44ProductCode.Name = "TXTBF44ProductCode"
        Me.TXTBF44ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF44ProductCode.TabIndex = 92
        '
        'TXTBF44Qty
        '
        Me.TXTBF44Qty.Location = New System.Drawing.Point(966, 103)
        Me.TXTBF44Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF44Qty.Name = "TXTBF44Qty"
        Me.TXTBF44Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF44Qty.TabIndex = 93
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(920, 252)
        Me.Label154.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(10, 14)
        Me.Label154.TabIndex = 401
        Me.Label154.Text = " "
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(890, 35)
        Me.Label155.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(59, 14)
        Me.Label155.TabIndex = 400
        Me.Label155.Text = "Product 43"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(920, 302)
        Me.Label156.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(10, 14)
        Me.Label156.TabIndex = 399
        Me.Label156.Text = " "
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(920, 277)
        Me.Label157.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(10, 14)
        Me.Label157.TabIndex = 398
        Me.Label157.Text = " "
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(920, 183)
        Me.Label158.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(10, 14)
        Me.Label158.TabIndex = 397
        Me.Label158.Text = " "
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(920, 159)
        Me.Label159.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(10, 14)
        Me.Label159.TabIndex = 396
        Me.Label159.Text = " "
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(920, 135)
        Me.Label160.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(10, 14)
        Me.Label160.TabIndex = 395
        Me.Label160.Text = " "
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(890, 110)
        Me.Label161.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(62, 14)
        Me.Label161.TabIndex = 394
        Me.Label161.Text = "Quantity 44"
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(890, 86)
        Me.Label162.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(59, 14)
        Me.Label162.TabIndex = 393
        Me.Label162.Text = "Product 44"
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(920, 230)
        Me.Label163.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(10, 14)
        Me.Label163.TabIndex = 392
        Me.Label163.Text = " "
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(890, 63)
        Me.Label164.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(62, 14)
        Me.Label164.TabIndex = 391
        Me.Label164.Text = "Quantity 43"
        '
        'TXTBF41ProductCode
        '
        Me.TXTBF41ProductCode.Location = New System.Drawing.Point(853, 229)
        Me.TXTBF41ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF41ProductCode.Name = "TXTBF41ProductCode"
        Me.TXTBF41ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF41ProductCode.TabIndex = 85
        '
        'TXTBF41Qty
        '
        Me.TXTBF41Qty.Location = New System.Drawing.Point(853, 251)
        Me.TXTBF41Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF41Qty.Name = "TXTBF41Qty"
        Me.TXTBF41Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF41Qty.TabIndex = 86
        '
        'TXTBF42ProductCode
        '
        Me.TXTBF42ProductCode.Location = New System.Drawing.Point(853, 274)
        Me.TXTBF42ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF42ProductCode.Name = "TXTBF42ProductCode"
        Me.TXTBF42ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF42ProductCode.TabIndex = 88
        '
        'TXTBF42Qty
        '
        Me.TXTBF42Qty.Location = New System.Drawing.Point(853, 299)
        Me.TXTBF42Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF42Qty.Name = "TXTBF42Qty"
        Me.TXTBF42Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF42Qty.TabIndex = 89
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(778, 231)
        Me.Label125.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(59, 14)
        Me.Label125.TabIndex = 386
        Me.Label125.Text = "Product 41"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(778, 306)
        Me.Label126.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(62, 14)
        Me.Label126.TabIndex = 385
        Me.Label126.Text = "Quantity 42"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(778, 282)
        Me.Label127.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(59, 14)
        Me.Label127.TabIndex = 384
        Me.Label127.Text = "Product 42"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(778, 259)
        Me.Label128.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(62, 14)
        Me.Label128.TabIndex = 383
        Me.Label128.Text = "Quantity 41"
        '
        'TXTBF39ProductCode
        '
        Me.TXTBF39ProductCode.Location = New System.Drawing.Point(853, 133)
        Me.TXTBF39ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF39ProductCode.Name = "TXTBF39ProductCode"
        Me.TXTBF39ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF39ProductCode.TabIndex = 81
        '
        'TXTBF39Qty
        '
        Me.TXTBF39Qty.Location = New System.Drawing.Point(853, 155)
        Me.TXTBF39Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF39Qty.Name = "TXTBF39Qty"
        Me.TXTBF39Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF39Qty.TabIndex = 82
        '
        'TXTBF40ProductCode
        '
        Me.TXTBF40ProductCode.Location = New System.Drawing.Point(853, 179)
        Me.TXTBF40ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF40ProductCode.Name = "TXTBF40ProductCode"
        Me.TXTBF40ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF40ProductCode.TabIndex = 83
        '
        'TXTBF40Qty
        '
        Me.TXTBF40Qty.Location = New System.Drawing.Point(853, 203)
        Me.TXTBF40Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF40Qty.Name = "TXTBF40Qty"
        Me.TXTBF40Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF40Qty.TabIndex = 84
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(778, 135)
        Me.Label129.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(59, 14)
        Me.Label129.TabIndex = 378
        Me.Label129.Text = "Product 39"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(778, 210)
        Me.Label130.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(62, 14)
        Me.Label130.TabIndex = 377
        Me.Label130.Text = "Quantity 40"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(778, 187)
        Me.Label131.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(59, 14)
        Me.Label131.TabIndex = 376
        Me.Label131.Text = "Product 40"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(778, 162)
        Me.Label132.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(62, 14)
        Me.Label132.TabIndex = 375
        Me.Label132.Text = "Quantity 39"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(808, 210)
        Me.Label133.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(10, 14)
        Me.Label133.TabIndex = 370
        Me.Label133.Text = " "
        '
        'TXTBF37ProductCode
        '
        Me.TXTBF37ProductCode.Location = New System.Drawing.Point(853, 35)
        Me.TXTBF37ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF37ProductCode.Name = "TXTBF37ProductCode"
        Me.TXTBF37ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF37ProductCode.TabIndex = 77
        '
        'TXTBF37Qty
        '
        Me.TXTBF37Qty.Location = New System.Drawing.Point(853, 58)
        Me.TXTBF37Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF37Qty.Name = "TXTBF37Qty"
        Me.TXTBF37Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF37Qty.TabIndex = 78
        '
        'TXTBF38ProductCode
        '
        Me.TXTBF38ProductCode.Location = New System.Drawing.Point(853, 82)
        Me.TXTBF38ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF38ProductCode.Name = "TXTBF38ProductCode"
        Me.TXTBF38ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF38ProductCode.TabIndex = 79
        '
        'TXTBF38Qty
        '
        Me.TXTBF38Qty.Location = New System.Drawing.Point(853, 105)
        Me.TXTBF38Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF38Qty.Name = "TXTBF38Qty"
        Me.TXTBF38Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF38Qty.TabIndex = 80
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(808, 255)
        Me.Label134.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(10, 14)
        Me.Label134.TabIndex = 369
        Me.Label134.Text = " "
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(778, 39)
        Me.Label135.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(59, 14)
        Me.Label135.TabIndex = 368
        Me.Label135.Text = "Product 37"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(808, 306)
        Me.Label136.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(10, 14)
        Me.Label136.TabIndex = 367
        Me.Label136.Text = " "
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(808, 280)
        Me.Label137.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(10, 14)
        Me.Label137.TabIndex = 366
        Me.Label137.Text = " "
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(806, 187)
        Me.Label138.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(10, 14)
        Me.Label138.TabIndex = 365
        Me.Label138.Text = " "
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(806, 161)
        Me.Label139.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(10, 14)
        Me.Label139.TabIndex = 364
        Me.Label139.Text = " "
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(806, 139)
        Me.Label140.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(10, 14)
        Me.Label140.TabIndex = 363
        Me.Label140.Text = " "
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(778, 113)
        Me.Label141.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(62, 14)
        Me.Label141.TabIndex = 362
        Me.Label141.Text = "Quantity 38"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(778, 90)
        Me.Label142.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(59, 14)
        Me.Label142.TabIndex = 361
        Me.Label142.Text = "Product 38"
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(808, 232)
        Me.Label143.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(10, 14)
        Me.Label143.TabIndex = 360
        Me.Label143.Text = " "
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(778, 65)
        Me.Label144.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(62, 14)
        Me.Label144.TabIndex = 359
        Me.Label144.Text = "Quantity 37"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(6, 48)
        Me.Label124.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(30, 14)
        Me.Label124.TabIndex = 354
        Me.Label124.Text = "BOM"
        '
        'TXTBF35ProductCode
        '
        Me.TXTBF35ProductCode.Location = New System.Drawing.Point(733, 229)
        Me.TXTBF35ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF35ProductCode.Name = "TXTBF35ProductCode"
        Me.TXTBF35ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF35ProductCode.TabIndex = 73
        '
        'TXTBF35Qty
        '
        Me.TXTBF35Qty.Location = New System.Drawing.Point(733, 251)
        Me.TXTBF35Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF35Qty.Name = "TXTBF35Qty"
        Me.TXTBF35Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF35Qty.TabIndex = 74
        '
        'TXTBF36ProductCode
        '
        Me.TXTBF36ProductCode.Location = New System.Drawing.Point(733, 274)
        Me.TXTBF36ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF36ProductCode.Name = "TXTBF36ProductCode"
        Me.TXTBF36ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF36ProductCode.TabIndex = 75
        '
        'TXTBF36Qty
        '
        Me.TXTBF36Qty.Location = New System.Drawing.Point(733, 299)
        Me.TXTBF36Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF36Qty.Name = "TXTBF36Qty"
        Me.TXTBF36Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF36Qty.TabIndex = 76
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(658, 231)
        Me.Label104.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(59, 14)
        Me.Label104.TabIndex = 353
        Me.Label104.Text = "Product 35"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(658, 306)
        Me.Label105.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(62, 14)
        Me.Label105.TabIndex = 352
        Me.Label105.Text = "Quantity 36"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(658, 282)
        Me.Label106.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(59, 14)
        Me.Label106.TabIndex = 351
        Me.Label106.Text = "Product 36"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(658, 259)
        Me.Label107.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(62, 14)
        Me.Label107.TabIndex = 350
        Me.Label107.Text = "Quantity 35"
        '
        'TXTBF33ProductCode
        '
        Me.TXTBF33ProductCode.Location = New System.Drawing.Point(733, 133)
        Me.TXTBF33ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF33ProductCode.Name = "TXTBF33ProductCode"
        Me.TXTBF33ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF33ProductCode.TabIndex = 68
        '
        'TXTBF33Qty
        '
        Me.TXTBF33Qty.Location = New System.Drawing.Point(733, 155)
        Me.TXTBF33Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF33Qty.Name = "TXTBF33Qty"
        Me.TXTBF33Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF33Qty.TabIndex = 69
        '
        'TXTBF34ProductCode
        '
        Me.TXTBF34ProductCode.Location = New System.Drawing.Point(733, 179)
        Me.TXTBF34ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF34ProductCode.Name = "TXTBF34ProductCode"
        Me.TXTBF34ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF34ProductCode.TabIndex = 70
        '
        'TXTBF34Qty
        '
        Me.TXTBF34Qty.Location = New System.Drawing.Point(733, 203)
        Me.TXTBF34Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF34Qty.Name = "TXTBF34Qty"
        Me.TXTBF34Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF34Qty.TabIndex = 72
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(658, 135)
        Me.Label108.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(59, 14)
        Me.Label108.TabIndex = 345
        Me.Label108.Text = "Product 33"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(658, 210)
        Me.Label109.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(62, 14)
        Me.Label109.TabIndex = 344
        Me.Label109.Text = "Quantity 34"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(658, 187)
        Me.Label110.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(59, 14)
        Me.Label110.TabIndex = 343
        Me.Label110.Text = "Product 34"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(658, 162)
        Me.Label111.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(62, 14)
        Me.Label111.TabIndex = 342
        Me.Label111.Text = "Quantity 33"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(688, 210)
        Me.Label112.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(10, 14)
        Me.Label112.TabIndex = 337
        Me.Label112.Text = " "
        '
        'TXTBF31ProductCode
        '
        Me.TXTBF31ProductCode.Location = New System.Drawing.Point(733, 35)
        Me.TXTBF31ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF31ProductCode.Name = "TXTBF31ProductCode"
        Me.TXTBF31ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF31ProductCode.TabIndex = 64
        '
        'TXTBF31Qty
        '
        Me.TXTBF31Qty.Location = New System.Drawing.Point(733, 58)
        Me.TXTBF31Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF31Qty.Name = "TXTBF31Qty"
        Me.TXTBF31Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF31Qty.TabIndex = 65
        '
        'TXTBF32ProductCode
        '
        Me.TXTBF32ProductCode.Location = New System.Drawing.Point(733, 82)
        Me.TXTBF32ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF32ProductCode.Name = "TXTBF32ProductCode"
        Me.TXTBF32ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF32ProductCode.TabIndex = 66
        '
        'TXTBF32Qty
        '
        Me.TXTBF32Qty.Location = New System.Drawing.Point(733, 105)
        Me.TXTBF32Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF32Qty.Name = "TXTBF32Qty"
        Me.TXTBF32Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF32Qty.TabIndex = 67
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(688, 255)
        Me.Label113.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(10, 14)
        Me.Label113.TabIndex = 336
        Me.Label113.Text = " "
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(658, 39)
        Me.Label114.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(59, 14)
        Me.Label114.TabIndex = 335
        Me.Label114.Text = "Product 31"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(688, 306)
        Me.Label115.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(10, 14)
        Me.Label115.TabIndex = 334
        Me.Label115.Text = " "
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(688, 280)
        Me.Label116.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(10, 14)
        Me.Label116.TabIndex = 333
        Me.Label116.Text = " "
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(686, 187)
        Me.Label117.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(10, 14)
        Me.Label117.TabIndex = 332
        Me.Label117.Text = " "
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(686, 161)
        Me.Label118.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(10, 14)
        Me.Label118.TabIndex = 331
        Me.Label118.Text = " "
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(686, 139)
        Me.Label119.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(10, 14)
        Me.Label119.TabIndex = 330
        Me.Label119.Text = " "
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(658, 113)
        Me.Label120.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(62, 14)
        Me.Label120.TabIndex = 329
        Me.Label120.Text = "Quantity 32"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(658, 90)
        Me.Label121.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(59, 14)
        Me.Label121.TabIndex = 328
        Me.Label121.Text = "Product 32"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(688, 232)
        Me.Label122.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(10, 14)
        Me.Label122.TabIndex = 327
        Me.Label122.Text = " "
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(658, 65)
        Me.Label123.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(62, 14)
        Me.Label123.TabIndex = 326
        Me.Label123.Text = "Quantity 31"
        '
        'TXTBF29ProductCode
        '
        Me.TXTBF29ProductCode.Location = New System.Drawing.Point(611, 229)
        Me.TXTBF29ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF29ProductCode.Name = "TXTBF29ProductCode"
        Me.TXTBF29ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF29ProductCode.TabIndex = 60
        '
        'TXTBF29Qty
        '
        Me.TXTBF29Qty.Location = New System.Drawing.Point(611, 251)
        Me.TXTBF29Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF29Qty.Name = "TXTBF29Qty"
        Me.TXTBF29Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF29Qty.TabIndex = 61
        '
        'TXTBF30ProductCode
        '
        Me.TXTBF30ProductCode.Location = New System.Drawing.Point(611, 274)
        Me.TXTBF30ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF30ProductCode.Name = "TXTBF30ProductCode"
        Me.TXTBF30ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF30ProductCode.TabIndex = 62
        '
        'TXTBF30Qty
        '
        Me.TXTBF30Qty.Location = New System.Drawing.Point(611, 299)
        Me.TXTBF30Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF30Qty.Name = "TXTBF30Qty"
        Me.TXTBF30Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF30Qty.TabIndex = 63
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(536, 231)
        Me.Label84.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(59, 14)
        Me.Label84.TabIndex = 321
        Me.Label84.Text = "Product 29"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(536, 306)
        Me.Label85.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(62, 14)
        Me.Label85.TabIndex = 320
        Me.Label85.Text = "Quantity 30"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(536, 282)
        Me.Label86.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(59, 14)
        Me.Label86.TabIndex = 319
        Me.Label86.Text = "Product 30"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(536, 259)
        Me.Label87.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(62, 14)
        Me.Label87.TabIndex = 318
        Me.Label87.Text = "Quantity 29"
        '
        'TXTBF27ProductCode
        '
        Me.TXTBF27ProductCode.Location = New System.Drawing.Point(611, 133)
        Me.TXTBF27ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF27ProductCode.Name = "TXTBF27ProductCode"
        Me.TXTBF27ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF27ProductCode.TabIndex = 56
        '
        'TXTBF27Qty
        '
        Me.TXTBF27Qty.Location = New System.Drawing.Point(611, 155)
        Me.TXTBF27Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF27Qty.Name = "TXTBF27Qty"
        Me.TXTBF27Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF27Qty.TabIndex = 57
        '
        'TXTBF28ProductCode
        '
        Me.TXTBF28ProductCode.Location = New System.Drawing.Point(611, 179)
        Me.TXTBF28ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF28ProductCode.Name = "TXTBF28ProductCode"
        Me.TXTBF28ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF28ProductCode.TabIndex = 58
        '
        'TXTBF28Qty
        '
        Me.TXTBF28Qty.Location = New System.Drawing.Point(611, 203)
        Me.TXTBF28Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF28Qty.Name = "TXTBF28Qty"
        Me.TXTBF28Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF28Qty.TabIndex = 59
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(536, 135)
        Me.Label88.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(59, 14)
        Me.Label88.TabIndex = 313
        Me.Label88.Text = "Product 27"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(536, 210)
        Me.Label89.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(62, 14)
        Me.Label89.TabIndex = 312
        Me.Label89.Text = "Quantity 28"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(536, 187)
        Me.Label90.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(59, 14)
        Me.Label90.TabIndex = 311
        Me.Label90.Text = "Product 28"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(536, 162)
        Me.Label91.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(62, 14)
        Me.Label91.TabIndex = 310
        Me.Label91.Text = "Quantity 27"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(635, 210)
        Me.Label92.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(10, 14)
        Me.Label92.TabIndex = 305
        Me.Label92.Text = " "
        '
        'TXTBF25ProductCode
        '
        Me.TXTBF25ProductCode.Location = New System.Drawing.Point(611, 35)
        Me.TXTBF25ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF25ProductCode.Name = "TXTBF25ProductCode"
        Me.TXTBF25ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF25ProductCode.TabIndex = 51
        '
        'TXTBF25Qty
        '
        Me.TXTBF25Qty.Location = New System.Drawing.Point(611, 58)
        Me.TXTBF25Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF25Qty.Name = "TXTBF25Qty"
        Me.TXTBF25Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF25Qty.TabIndex = 52
        '
        'TXTBF26ProductCode
        '
        Me.TXTBF26ProductCode.Location = New System.Drawing.Point(611, 82)
        Me.TXTBF26ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF26ProductCode.Name = "TXTBF26ProductCode"
        Me.TXTBF26ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF26ProductCode.TabIndex = 53
        '
        'TXTBF26Qty
        '
        Me.TXTBF26Qty.Location = New System.Drawing.Point(611, 105)
        Me.TXTBF26Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF26Qty.Name = "TXTBF26Qty"
        Me.TXTBF26Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF26Qty.TabIndex = 55
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(635, 255)
        Me.Label93.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(10, 14)
        Me.Label93.TabIndex = 304
        Me.Label93.Text = " "
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(536, 39)
        Me.Label94.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(59, 14)
        Me.Label94.TabIndex = 303
        Me.Label94.Text = "Product 25"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(635, 306)
        Me.Label95.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(10, 14)
        Me.Label95.TabIndex = 302
        Me.Label95.Text = " "
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(635, 280)
        Me.Label96.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(10, 14)
        Me.Label96.TabIndex = 301
        Me.Label96.Text = " "
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(634, 187)
        Me.Label97.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(10, 14)
        Me.Label97.TabIndex = 300
        Me.Label97.Text = " "
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(634, 161)
        Me.Label98.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(10, 14)
        Me.Label98.TabIndex = 299
        Me.Label98.Text = " "
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(634, 139)
        Me.Label99.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(10, 14)
        Me.Label99.TabIndex = 298
        Me.Label99.Text = " "
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(536, 113)
        Me.Label100.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(62, 14)
        Me.Label100.TabIndex = 297
        Me.Label100.Text = "Quantity 26"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(536, 90)
        Me.Label101.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(59, 14)
        Me.Label101.TabIndex = 296
        Me.Label101.Text = "Product 26"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(635, 232)
        Me.Label102.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(10, 14)
        Me.Label102.TabIndex = 295
        Me.Label102.Text = " "
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(536, 65)
        Me.Label103.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(62, 14)
        Me.Label103.TabIndex = 294
        Me.Label103.Text = "Quantity 25"
        '
        'TXTBF23ProductCode
        '
        Me.TXTBF23ProductCode.Location = New System.Drawing.Point(484, 231)
        Me.TXTBF23ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF23ProductCode.Name = "TXTBF23ProductCode"
        Me.TXTBF23ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF23ProductCode.TabIndex = 47
        '
        'TXTBF23Qty
        '
        Me.TXTBF23Qty.Location = New System.Drawing.Point(484, 254)
        Me.TXTBF23Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF23Qty.Name = "TXTBF23Qty"
        Me.TXTBF23Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF23Qty.TabIndex = 48
        '
        'TXTBF24ProductCode
        '
        Me.TXTBF24ProductCode.Location = New System.Drawing.Point(484, 278)
        Me.TXTBF24ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF24ProductCode.Name = "TXTBF24ProductCode"
        Me.TXTBF24ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF24ProductCode.TabIndex = 49
        '
        'TXTBF24Qty
        '
        Me.TXTBF24Qty.Location = New System.Drawing.Point(484, 301)
        Me.TXTBF24Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF24Qty.Name = "TXTBF24Qty"
        Me.TXTBF24Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF24Qty.TabIndex = 50
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(408, 235)
        Me.Label64.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(59, 14)
        Me.Label64.TabIndex = 289
        Me.Label64.Text = "Product 23"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(408, 309)
        Me.Label65.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(62, 14)
        Me.Label65.TabIndex = 288
        Me.Label65.Text = "Quantity 24"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(408, 286)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(59, 14)
        Me.Label66.TabIndex = 287
        Me.Label66.Text = "Product 24"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(408, 261)
        Me.Label67.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(62, 14)
        Me.Label67.TabIndex = 286
        Me.Label67.Text = "Quantity 23"
        '
        'TXTBF21ProductCode
        '
        Me.TXTBF21ProductCode.Location = New System.Drawing.Point(484, 135)
        Me.TXTBF21ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF21ProductCode.Name = "TXTBF21ProductCode"
        Me.TXTBF21ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF21ProductCode.TabIndex = 43
        '
        'TXTBF21Qty
        '
        Me.TXTBF21Qty.Location = New System.Drawing.Point(484, 159)
        Me.TXTBF21Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF21Qty.Name = "TXTBF21Qty"
        Me.TXTBF21Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF21Qty.TabIndex = 44
        '
        'TXTBF22ProductCode
        '
        Me.TXTBF22ProductCode.Location = New System.Drawing.Point(484, 182)
        Me.TXTBF22ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF22ProductCode.Name = "TXTBF22ProductCode"
        Me.TXTBF22ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF22ProductCode.TabIndex = 45
        '
        'TXTBF22Qty
        '
        Me.TXTBF22Qty.Location = New System.Drawing.Point(484, 205)
        Me.TXTBF22Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF22Qty.Name = "TXTBF22Qty"
        Me.TXTBF22Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF22Qty.TabIndex = 46
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(408, 139)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(59, 14)
        Me.Label68.TabIndex = 281
        Me.Label68.Text = "Product 21"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(408, 213)
        Me.Label69.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(62, 14)
        Me.Label69.TabIndex = 280
        Me.Label69.Text = "Quantity 22"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(408, 189)
        Me.Label70.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(59, 14)
        Me.Label70.TabIndex = 279
        Me.Label70.Text = "Product 22"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(408, 166)
        Me.Label71.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(62, 14)
        Me.Label71.TabIndex = 278
        Me.Label71.Text = "Quantity 21"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(488, 213)
        Me.Label72.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(10, 14)
        Me.Label72.TabIndex = 273
        Me.Label72.Text = " "
        '
        'TXTBF19ProductCode
        '
        Me.TXTBF19ProductCode.Location = New System.Drawing.Point(484, 39)
        Me.TXTBF19ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF19ProductCode.Name = "TXTBF19ProductCode"
        Me.TXTBF19ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF19ProductCode.TabIndex = 39
        '
        'TXTBF19Qty
        '
        Me.TXTBF19Qty.Location = New System.Drawing.Point(484, 62)
        Me.TXTBF19Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF19Qty.Name = "TXTBF19Qty"
        Me.TXTBF19Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF19Qty.TabIndex = 40
        '
        'TXTBF20ProductCode
        '
        Me.TXTBF20ProductCode.Location = New System.Drawing.Point(484, 85)
        Me.TXTBF20ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF20ProductCode.Name = "TXTBF20ProductCode"
        Me.TXTBF20ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF20ProductCode.TabIndex = 41
        '
        'TXTBF20Qty
        '
        Me.TXTBF20Qty.Location = New System.Drawing.Point(484, 109)
        Me.TXTBF20Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF20Qty.Name = "TXTBF20Qty"
        Me.TXTBF20Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF20Qty.TabIndex = 42
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(488, 259)
        Me.Label73.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(10, 14)
        Me.Label73.TabIndex = 272
        Me.Label73.Text = " "
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(408, 42)
        Me.Label74.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(59, 14)
        Me.Label74.TabIndex = 271
        Me.Label74.Text = "Product 19"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(488, 309)
        Me.Label75.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(10, 14)
        Me.Label75.TabIndex = 270
        Me.Label75.Text = " "
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(488, 283)
        Me.Label76.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(10, 14)
        Me.Label76.TabIndex = 269
        Me.Label76.Text = " "
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(487, 189)
        Me.Label77.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(10, 14)
        Me.Label77.TabIndex = 268
        Me.Label77.Text = " "
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(487, 165)
        Me.Label78.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(10, 14)
        Me.Label78.TabIndex = 267
        Me.Label78.Text = " "
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(487, 142)
        Me.Label79.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(10, 14)
        Me.Label79.TabIndex = 266
        Me.Label79.Text = " "
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(408, 117)
        Me.Label80.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(62, 14)
        Me.Label80.TabIndex = 265
        Me.Label80.Text = "Quantity 20"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(408, 92)
        Me.Label81.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(59, 14)
        Me.Label81.TabIndex = 264
        Me.Label81.Text = "Product 20"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(488, 236)
        Me.Label82.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(10, 14)
        Me.Label82.TabIndex = 263
        Me.Label82.Text = " "
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(408, 69)
        Me.Label83.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(62, 14)
        Me.Label83.TabIndex = 262
        Me.Label83.Text = "Quantity 19"
        '
        'TXTBF17ProductCode
        '
        Me.TXTBF17ProductCode.Location = New System.Drawing.Point(359, 231)
        Me.TXTBF17ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF17ProductCode.Name = "TXTBF17ProductCode"
        Me.TXTBF17ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF17ProductCode.TabIndex = 35
        '
        'TXTBF17Qty
        '
        Me.TXTBF17Qty.Location = New System.Drawing.Point(359, 254)
        Me.TXTBF17Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF17Qty.Name = "TXTBF17Qty"
        Me.TXTBF17Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF17Qty.TabIndex = 36
        '
        'TXTBF18ProductCode
        '
        Me.TXTBF18ProductCode.Location = New System.Drawing.Point(359, 278)
        Me.TXTBF18ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF18ProductCode.Name = "TXTBF18ProductCode"
        Me.TXTBF18ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF18ProductCode.TabIndex = 37
        '
        'TXTBF18Qty
        '
        Me.TXTBF18Qty.Location = New System.Drawing.Point(359, 301)
        Me.TXTBF18Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF18Qty.Name = "TXTBF18Qty"
        Me.TXTBF18Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF18Qty.TabIndex = 38
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(284, 235)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(59, 14)
        Me.Label44.TabIndex = 257
        Me.Label44.Text = "Product 17"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(284, 309)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(62, 14)
        Me.Label45.TabIndex = 256
        Me.Label45.Text = "Quantity 18"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(284, 286)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(59, 14)
        Me.Label46.TabIndex = 255
        Me.Label46.Text = "Product 18"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(284, 261)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(62, 14)
        Me.Label47.TabIndex = 254
        Me.Label47.Text = "Quantity 17"
        '
        'TXTBF15ProductCode
        '
        Me.TXTBF15ProductCode.Location = New System.Drawing.Point(359, 135)
        Me.TXTBF15ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF15ProductCode.Name = "TXTBF15ProductCode"
        Me.TXTBF15ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF15ProductCode.TabIndex = 30
        '
        'TXTBF15Qty
        '
        Me.TXTBF15Qty.Location = New System.Drawing.Point(359, 159)
        Me.TXTBF15Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF15Qty.Name = "TXTBF15Qty"
        Me.TXTBF15Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF15Qty.TabIndex = 32
        '
        'TXTBF16ProductCode
        '
        Me.TXTBF16ProductCode.Location = New System.Drawing.Point(359, 182)
        Me.TXTBF16ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF16ProductCode.Name = "TXTBF16ProductCode"
        Me.TXTBF16ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF16ProductCode.TabIndex = 33
        '
        'TXTBF16Qty
        '
        Me.TXTBF16Qty.Location = New System.Drawing.Point(359, 205)
        Me.TXTBF16Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF16Qty.Name = "TXTBF16Qty"
        Me.TXTBF16Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF16Qty.TabIndex = 34
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(284, 139)
        Me.Label48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(59, 14)
        Me.Label48.TabIndex = 249
        Me.Label48.Text = "Product 15"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(284, 213)
        Me.Label49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(62, 14)
        Me.Label49.TabIndex = 248
        Me.Label49.Text = "Quantity 16"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(284, 189)
        Me.Label50.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(59, 14)
        Me.Label50.TabIndex = 247
        Me.Label50.Text = "Product 16"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(284, 166)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(62, 14)
        Me.Label51.TabIndex = 246
        Me.Label51.Text = "Quantity 15"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(284, 213)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(10, 14)
        Me.Label52.TabIndex = 241
        Me.Label52.Text = " "
        '
        'TXTBF13ProductCode
        '
        Me.TXTBF13ProductCode.Location = New System.Drawing.Point(359, 39)
        Me.TXTBF13ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF13ProductCode.Name = "TXTBF13ProductCode"
        Me.TXTBF13ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF13ProductCode.TabIndex = 26
        '
        'TXTBF13Qty
        '
        Me.TXTBF13Qty.Location = New System.Drawing.Point(359, 62)
        Me.TXTBF13Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF13Qty.Name = "TXTBF13Qty"
        Me.TXTBF13Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF13Qty.TabIndex = 27
        '
        'TXTBF14ProductCode
        '
        Me.TXTBF14ProductCode.Location = New System.Drawing.Point(359, 85)
        Me.TXTBF14ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF14ProductCode.Name = "TXTBF14ProductCode"
        Me.TXTBF14ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF14ProductCode.TabIndex = 28
        '
        'TXTBF14Qty
        '
        Me.TXTBF14Qty.Location = New System.Drawing.Point(359, 109)
        Me.TXTBF14Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF14Qty.Name = "TXTBF14Qty"
        Me.TXTBF14Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF14Qty.TabIndex = 29
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(284, 259)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(10, 14)
        Me.Label53.TabIndex = 240
        Me.Label53.Text = " "
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(284, 42)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(59, 14)
        Me.Label54.TabIndex = 239
        Me.Label54.Text = "Product 13"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(284, 309)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(10, 14)
        Me.Label55.TabIndex = 238
        Me.Label55.Text = " "
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(284, 283)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(10, 14)
        Me.Label56.TabIndex = 237
        Me.Label56.Text = " "
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(284, 189)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(10, 14)
        Me.Label57.TabIndex = 236
        Me.Label57.Text = " "
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(284, 165)
        Me.Label58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(10, 14)
        Me.Label58.TabIndex = 235
        Me.Label58.Text = " "
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(284, 142)
        Me.Label59.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(10, 14)
        Me.Label59.TabIndex = 234
        Me.Label59.Text = " "
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(284, 117)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(62, 14)
        Me.Label60.TabIndex = 233
        Me.Label60.Text = "Quantity 14"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(284, 92)
        Me.Label61.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(59, 14)
        Me.Label61.TabIndex = 232
        Me.Label61.Text = "Product 14"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(284, 236)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(10, 14)
        Me.Label62.TabIndex = 231
        Me.Label62.Text = " "
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(284, 69)
        Me.Label63.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(62, 14)
        Me.Label63.TabIndex = 230
        Me.Label63.Text = "Quantity 13"
        '
        'TXTBF11ProductCode
        '
        Me.TXTBF11ProductCode.Location = New System.Drawing.Point(230, 235)
        Me.TXTBF11ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF11ProductCode.Name = "TXTBF11ProductCode"
        Me.TXTBF11ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF11ProductCode.TabIndex = 22
        '
        'TXTBF11Qty
        '
        Me.TXTBF11Qty.Location = New System.Drawing.Point(230, 258)
        Me.TXTBF11Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF11Qty.Name = "TXTBF11Qty"
        Me.TXTBF11Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF11Qty.TabIndex = 23
        '
        'TXTBF12ProductCode
        '
        Me.TXTBF12ProductCode.Location = New System.Drawing.Point(230, 281)
        Me.TXTBF12ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF12ProductCode.Name = "TXTBF12ProductCode"
        Me.TXTBF12ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF12ProductCode.TabIndex = 24
        '
        'TXTBF12Qty
        '
        Me.TXTBF12Qty.Location = New System.Drawing.Point(230, 305)
        Me.TXTBF12Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF12Qty.Name = "TXTBF12Qty"
        Me.TXTBF12Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF12Qty.TabIndex = 25
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(155, 238)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(58, 14)
        Me.Label20.TabIndex = 225
        Me.Label20.Text = "Product 11"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(155, 313)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 14)
        Me.Label21.TabIndex = 224
        Me.Label21.Text = "Quantity 12"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(155, 288)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 14)
        Me.Label22.TabIndex = 223
        Me.Label22.Text = "Product 12"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(155, 265)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 14)
        Me.Label23.TabIndex = 222
        Me.Label23.Text = "Quantity 11"
        '
        'TXTBF9ProductCode
        '
        Me.TXTBF9ProductCode.Location = New System.Drawing.Point(230, 139)
        Me.TXTBF9ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF9ProductCode.Name = "TXTBF9ProductCode"
        Me.TXTBF9ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF9ProductCode.TabIndex = 18
        '
        'TXTBF9Qty
        '
        Me.TXTBF9Qty.Location = New System.Drawing.Point(230, 161)
        Me.TXTBF9Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF9Qty.Name = "TXTBF9Qty"
        Me.TXTBF9Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF9Qty.TabIndex = 19
        '
        'TXTBF10ProductCode
        '
        Me.TXTBF10ProductCode.Location = New System.Drawing.Point(230, 185)
        Me.TXTBF10ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF10ProductCode.Name = "TXTBF10ProductCode"
        Me.TXTBF10ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF10ProductCode.TabIndex = 20
        '
        'TXTBF10Qty
        '
        Me.TXTBF10Qty.Location = New System.Drawing.Point(230, 209)
        Me.TXTBF10Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF10Qty.Name = "TXTBF10Qty"
        Me.TXTBF10Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF10Qty.TabIndex = 21
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(155, 142)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 14)
        Me.Label24.TabIndex = 217
        Me.Label24.Text = "Product 9"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(155, 217)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 14)
        Me.Label25.TabIndex = 216
        Me.Label25.Text = "Quantity 10"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(155, 193)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(59, 14)
        Me.Label26.TabIndex = 215
        Me.Label26.Text = "Product 10"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(155, 169)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 14)
        Me.Label27.TabIndex = 214
        Me.Label27.Text = "Quantity 9"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(185, 217)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(10, 14)
        Me.Label28.TabIndex = 209
        Me.Label28.Text = " "
        '
        'TXTBF7ProductCode
        '
        Me.TXTBF7ProductCode.Location = New System.Drawing.Point(230, 42)
        Me.TXTBF7ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF7ProductCode.Name = "TXTBF7ProductCode"
        Me.TXTBF7ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF7ProductCode.TabIndex = 14
        '
        'TXTBF7Qty
        '
        Me.TXTBF7Qty.Location = New System.Drawing.Point(230, 64)
        Me.TXTBF7Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF7Qty.Name = "TXTBF7Qty"
        Me.TXTBF7Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF7Qty.TabIndex = 15
        '
        'TXTBF8ProductCode
        '
        Me.TXTBF8ProductCode.Location = New System.Drawing.Point(230, 89)
        Me.TXTBF8ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF8ProductCode.Name = "TXTBF8ProductCode"
        Me.TXTBF8ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF8ProductCode.TabIndex = 16
        '
        'TXTBF8Qty
        '
        Me.TXTBF8Qty.Location = New System.Drawing.Point(230, 112)
        Me.TXTBF8Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF8Qty.Name = "TXTBF8Qty"
        Me.TXTBF8Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF8Qty.TabIndex = 17
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(185, 261)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(10, 14)
        Me.Label29.TabIndex = 208
        Me.Label29.Text = " "
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(155, 45)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(53, 14)
        Me.Label31.TabIndex = 207
        Me.Label31.Text = "Product 7"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(185, 313)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(10, 14)
        Me.Label32.TabIndex = 206
        Me.Label32.Text = " "
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(185, 287)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(10, 14)
        Me.Label33.TabIndex = 205
        Me.Label33.Text = " "
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(184, 193)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(10, 14)
        Me.Label34.TabIndex = 204
        Me.Label34.Text = " "
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(184, 168)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(10, 14)
        Me.Label35.TabIndex = 203
        Me.Label35.Text = " "
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(184, 146)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(10, 14)
        Me.Label36.TabIndex = 202
        Me.Label36.Text = " "
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(155, 119)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(56, 14)
        Me.Label37.TabIndex = 201
        Me.Label37.Text = "Quantity 8"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(155, 96)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(53, 14)
        Me.Label39.TabIndex = 200
        Me.Label39.Text = "Product 8"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(185, 239)
        Me.Label42.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(10, 14)
        Me.Label42.TabIndex = 199
        Me.Label42.Text = " "
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(155, 72)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(56, 14)
        Me.Label43.TabIndex = 198
        Me.Label43.Text = "Quantity 7"
        '
        'TXTBF5ProductCode
        '
        Me.TXTBF5ProductCode.Location = New System.Drawing.Point(108, 238)
        Me.TXTBF5ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF5ProductCode.Name = "TXTBF5ProductCode"
        Me.TXTBF5ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF5ProductCode.TabIndex = 10
        '
        'TXTBF5Qty
        '
        Me.TXTBF5Qty.Location = New System.Drawing.Point(108, 260)
        Me.TXTBF5Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF5Qty.Name = "TXTBF5Qty"
        Me.TXTBF5Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF5Qty.TabIndex = 11
        '
        'TXTBF6ProductCode
        '
        Me.TXTBF6ProductCode.Location = New System.Drawing.Point(108, 285)
        Me.TXTBF6ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF6ProductCode.Name = "TXTBF6ProductCode"
        Me.TXTBF6ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF6ProductCode.TabIndex = 12
        '
        'TXTBF6Qty
        '
        Me.TXTBF6Qty.Location = New System.Drawing.Point(108, 308)
        Me.TXTBF6Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF6Qty.Name = "TXTBF6Qty"
        Me.TXTBF6Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF6Qty.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(38, 241)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 14)
        Me.Label15.TabIndex = 193
        Me.Label15.Text = "Product 5"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(38, 315)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 14)
        Me.Label16.TabIndex = 192
        Me.Label16.Text = "Quantity 6"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(38, 292)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 14)
        Me.Label17.TabIndex = 191
        Me.Label17.Text = "Product 6"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(38, 268)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 14)
        Me.Label19.TabIndex = 190
        Me.Label19.Text = "Quantity 5"
        '
        'TxtBF3ProductCode
        '
        Me.TxtBF3ProductCode.Location = New System.Drawing.Point(108, 142)
        Me.TxtBF3ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBF3ProductCode.Name = "TxtBF3ProductCode"
        Me.TxtBF3ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtBF3ProductCode.TabIndex = 6
        '
        'TxtBF3Qty
        '
        Me.TxtBF3Qty.Location = New System.Drawing.Point(108, 165)
        Me.TxtBF3Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBF3Qty.Name = "TxtBF3Qty"
        Me.TxtBF3Qty.Size = New System.Drawing.Size(28, 20)
        Me.TxtBF3Qty.TabIndex = 7
        '
        'TXTBF4ProductCode
        '
        Me.TXTBF4ProductCode.Location = New System.Drawing.Point(108, 189)
        Me.TXTBF4ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF4ProductCode.Name = "TXTBF4ProductCode"
        Me.TXTBF4ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF4ProductCode.TabIndex = 8
        '
        'TXTBF4Qty
        '
        Me.TXTBF4Qty.Location = New System.Drawing.Point(108, 212)
        Me.TXTBF4Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TXTBF4Qty.Name = "TXTBF4Qty"
        Me.TXTBF4Qty.Size = New System.Drawing.Size(28, 20)
        Me.TXTBF4Qty.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(38, 146)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 14)
        Me.Label9.TabIndex = 185
        Me.Label9.Text = "Product 3"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(38, 219)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 14)
        Me.Label12.TabIndex = 184
        Me.Label12.Text = "Quantity 4"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(38, 196)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 14)
        Me.Label13.TabIndex = 183
        Me.Label13.Text = "Product 4"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(38, 173)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 14)
        Me.Label14.TabIndex = 182
        Me.Label14.Text = "Quantity 3"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(40, 219)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(10, 14)
        Me.Label30.TabIndex = 177
        Me.Label30.Text = " "
        '
        'TxtBF1ProductCode
        '
        Me.TxtBF1ProductCode.Location = New System.Drawing.Point(108, 45)
        Me.TxtBF1ProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBF1ProductCode.Name = "TxtBF1ProductCode"
        Me.TxtBF1ProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtBF1ProductCode.TabIndex = 1
        '
        'TxtBF1Qty
        '
        Me.TxtBF1Qty.Location = New System.Drawing.Point(108, 68)
        Me.TxtBF1Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBF1Qty.Name = "TxtBF1Qty"
        Me.TxtBF1Qty.Size = New System.Drawing.Size(28, 20)
        Me.TxtBF1Qty.TabIndex = 2
        '
        'TxtBF2PRoductCode
        '
        Me.TxtBF2PRoductCode.Location = New System.Drawing.Point(108, 91)
        Me.TxtBF2PRoductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBF2PRoductCode.Name = "TxtBF2PRoductCode"
        Me.TxtBF2PRoductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtBF2PRoductCode.TabIndex = 4
        '
        'TxtBF2Qty
        '
        Me.TxtBF2Qty.Location = New System.Drawing.Point(108, 115)
        Me.TxtBF2Qty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBF2Qty.Name = "TxtBF2Qty"
        Me.TxtBF2Qty.Size = New System.Drawing.Size(28, 20)
        Me.TxtBF2Qty.TabIndex = 5
        '
        'TxtBFProductCode
        '
        Me.TxtBFProductCode.Location = New System.Drawing.Point(140, 21)
        Me.TxtBFProductCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtBFProductCode.Name = "TxtBFProductCode"
        Me.TxtBFProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtBFProductCode.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(40, 265)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(10, 14)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = " "
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(38, 49)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Product 1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(40, 315)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(10, 14)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = " "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(40, 289)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(10, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = " "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(38, 196)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(10, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = " "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(38, 171)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = " "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 148)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = " "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(38, 123)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Quantity 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(38, 99)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Product 2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(40, 243)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 14)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = " "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 76)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Quantity 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Product Code"
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnRestoreFromFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnStoreToFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnBFCancel)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnBFSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(7, 401)
        Me.PnlCommandBoxes.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1120, 33)
        Me.PnlCommandBoxes.TabIndex = 132
        '
        'BtnRestoreFromFile
        '
        Me.BtnRestoreFromFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnRestoreFromFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRestoreFromFile.Location = New System.Drawing.Point(626, 5)
        Me.BtnRestoreFromFile.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnRestoreFromFile.Name = "BtnRestoreFromFile"
        Me.BtnRestoreFromFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnRestoreFromFile.TabIndex = 3
        Me.BtnRestoreFromFile.Text = "Restore From file"
        Me.BtnRestoreFromFile.UseVisualStyleBackColor = False
        '
        'BtnStoreToFile
        '
        Me.BtnStoreToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnStoreToFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStoreToFile.Location = New System.Drawing.Point(320, 3)
        Me.BtnStoreToFile.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnStoreToFile.Name = "BtnStoreToFile"
        Me.BtnStoreToFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnStoreToFile.TabIndex = 2
        Me.BtnStoreToFile.Text = "Store To File"
        Me.BtnStoreToFile.UseVisualStyleBackColor = False
        '
        'BtnBFCancel
        '
        Me.BtnBFCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBFCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBFCancel.Location = New System.Drawing.Point(1001, 3)
        Me.BtnBFCancel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBFCancel.Name = "BtnBFCancel"
        Me.BtnBFCancel.Size = New System.Drawing.Size(103, 25)
        Me.BtnBFCancel.TabIndex = 1
        Me.BtnBFCancel.Text = "&Cancel"
        Me.BtnBFCancel.UseVisualStyleBackColor = False
        '
        'BtnBFSave
        '
        Me.BtnBFSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBFSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBFSave.Location = New System.Drawing.Point(2, 3)
        Me.BtnBFSave.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBFSave.Name = "BtnBFSave"
        Me.BtnBFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnBFSave.TabIndex = 0
        Me.BtnBFSave.Text = "&Save"
        Me.BtnBFSave.UseVisualStyleBackColor = False
        '
        'frmBOMStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1132, 440)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.GrpSupplierGeneral)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Name = "frmBOMStructure"
        Me.Text = "BOM Structure"
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.GrpSupplierGeneral.ResumeLayout(False)
        Me.GrpSupplierGeneral.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
