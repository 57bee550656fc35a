Partial Class frmStockStructure
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        GrpFileDtls = New GroupBox()
        BtnBrowseForFile = New Button()
        TxtDefaultLocation = New TextBox()
        Label41 = New Label()
        TxtNoOfHeadingLines = New TextBox()
        Label40 = New Label()
        PnlCommandBoxes = New Panel()
        BtnRestoreFromFile = New Button()
        BtnStoreToFile = New Button()
        BtnBFCancel = New Button()
        BtnBFSave = New Button()
        GrpSupplierGeneral = New GroupBox()
        txtSFLocation = New TextBox()
        Label125 = New Label()
        Label124 = New Label()
        TXTSFBarCode = New TextBox()
        TXTSFInactive = New TextBox()
        TXTSFCountryOfOrigin = New TextBox()
        Label15 = New Label()
        Label17 = New Label()
        Label19 = New Label()
        TxtSFIntrastatDutyCode = New TextBox()
        TxtSFSuppUnitQty = New TextBox()
        TXTSFComCodeDesc = New TextBox()
        TXTSFWeight = New TextBox()
        Label9 = New Label()
        Label12 = New Label()
        Label13 = New Label()
        Label14 = New Label()
        Label30 = New Label()
        TxtSFItemType = New TextBox()
        TxtSFDescription = New TextBox()
        TxtSFCategory = New TextBox()
        TxtSFIntraStatComCode = New TextBox()
        TxtSFProductCode = New TextBox()
        Label38 = New Label()
        Label11 = New Label()
        Label10 = New Label()
        Label8 = New Label()
        Label7 = New Label()
        Label6 = New Label()
        Label5 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Label2 = New Label()
        Label1 = New Label()
        GroupBox1 = New GroupBox()
        Label16 = New Label()
        txtSFDepartment = New TextBox()
        txtSFECVATDescription = New TextBox()
        Label22 = New Label()
        Label25 = New Label()
        Label26 = New Label()
        TxtSFPurchaseNominalCode = New TextBox()
        txtSFSupplierAccount = New TextBox()
        txtSFTaxCode = New TextBox()
        TxtSFPartNo = New TextBox()
        txtSFSalesNominalCode = New TextBox()
        Label27 = New Label()
        Label28 = New Label()
        Label29 = New Label()
        Label31 = New Label()
        Label32 = New Label()
        Label33 = New Label()
        Label34 = New Label()
        Label35 = New Label()
        Label36 = New Label()
        Label37 = New Label()
        Label39 = New Label()
        GroupBox2 = New GroupBox()
        Label18 = New Label()
        Label23 = New Label()
        TxtSFLastCostPRiceDisc = New TextBox()
        TxtSFLastCostPriceStd = New TextBox()
        Label24 = New Label()
        Label42 = New Label()
        Label43 = New Label()
        Label44 = New Label()
        Label45 = New Label()
        Label46 = New Label()
        Label49 = New Label()
        Label51 = New Label()
        GroupBox3 = New GroupBox()
        Label20 = New Label()
        Label21 = New Label()
        txtSFUnitOFSale = New TextBox()
        TxtSFSalesPrice = New TextBox()
        Label47 = New Label()
        Label48 = New Label()
        Label50 = New Label()
        Label52 = New Label()
        Label53 = New Label()
        Label54 = New Label()
        Label55 = New Label()
        Label56 = New Label()
        GroupBox4 = New GroupBox()
        Label57 = New Label()
        Label58 = New Label()
        txtSFSTockTakeQty = New TextBox()
        txtSFStockTakeDate = New TextBox()
        Label59 = New Label()
        Label60 = New Label()
        Label61 = New Label()
        Label62 = New Label()
        Label63 = New Label()
        Label64 = New Label()
        Label65 = New Label()
        Label66 = New Label()
        GroupBox5 = New GroupBox()
        Label67 = New Label()
        txtSFCAtegoryB = New TextBox()
        TxtSFCategoryC = New TextBox()
        Label68 = New Label()
        Label69 = New Label()
        Label70 = New Label()
        txtSFDetails = New TextBox()
        txtSFPublishToWeb = New TextBox()
        txtSFSpecialOffer = New TextBox()
        txtSFCategoryA = New TextBox()
        txtSFWebDescription = New TextBox()
        Label71 = New Label()
        Label72 = New Label()
        Label73 = New Label()
        Label74 = New Label()
        Label75 = New Label()
        Label76 = New Label()
        Label77 = New Label()
        Label78 = New Label()
        Label79 = New Label()
        Label80 = New Label()
        Label81 = New Label()
        GroupBox6 = New GroupBox()
        Label102 = New Label()
        txtSFDisc9Percent = New TextBox()
        txtSFDisc10Qty = New TextBox()
        txtSFDisc10Percent = New TextBox()
        Label104 = New Label()
        Label106 = New Label()
        Label107 = New Label()
        Label108 = New Label()
        txtSFDisc7Percent = New TextBox()
        txtSfDisc8Qty = New TextBox()
        txtSFDisc8Percent = New TextBox()
        txtSFDisc9Qty = New TextBox()
        txtSFDisc7Qty = New TextBox()
        Label109 = New Label()
        Label110 = New Label()
        Label111 = New Label()
        Label112 = New Label()
        Label113 = New Label()
        Label114 = New Label()
        Label115 = New Label()
        Label116 = New Label()
        Label82 = New Label()
        txtSFDisc5Percent = New TextBox()
        txtSFDisc6Qty = New TextBox()
        txtSFDisc6Percent = New TextBox()
        Label83 = New Label()
        Label84 = New Label()
        Label85 = New Label()
        txtSFDisc3Percent = New TextBox()
        txtSFDisc4Qty = New TextBox()
        txtSFDisc4Percent = New TextBox()
        txtSFDisc5Qty = New TextBox()
        Label86 = New Label()
        Label87 = New Label()
        Label88 = New Label()
        Label89 = New Label()
        Label90 = New Label()
        txtSFDisc1Percent = New TextBox()
        txtSFDisc2Qty = New TextBox()
        txtSFDisc2Percent = New TextBox()
        txtSFDisc3Qty = New TextBox()
        txtSFDisc1Qty = New TextBox()
        Label91 = New Label()
        Label92 = New Label()
        Label93 = New Label()
        Label94 = New Label()
        Label95 = New Label()
        Label96 = New Label()
        Label97 = New Label()
        Label98 = New Label()
        Label99 = New Label()
        Label100 = New Label()
        Label101 = New Label()
        GroupBox7 = New GroupBox()
        Label103 = New Label()
        Label105 = New Label()
        txtSFOpeningQty = New TextBox()
        Label117 = New Label()
        Label118 = New Label()
        Label119 = New Label()
        Label120 = New Label()
        Label121 = New Label()
        Label122 = New Label()
        Label123 = New Label()
        GrpFileDtls.SuspendLayout()
        PnlCommandBoxes.SuspendLayout()
        GrpSupplierGeneral.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox5.SuspendLayout()
        GroupBox6.SuspendLayout()
        GroupBox7.SuspendLayout()
        SuspendLayout()
        ' 
        ' GrpFileDtls
        ' 
        GrpFileDtls.Controls.Add(BtnBrowseForFile)
        GrpFileDtls.Controls.Add(TxtDefaultLocation)
        GrpFileDtls.Controls.Add(Label41)
        GrpFileDtls.Controls.Add(TxtNoOfHeadingLines)
        GrpFileDtls.Controls.Add(Label40)
        GrpFileDtls.Location = New Point(0, 412)
        GrpFileDtls.Margin = New Padding(2, 3, 2, 3)
        GrpFileDtls.Name = "GrpFileDtls"
        GrpFileDtls.Padding = New Padding(2, 3, 2, 3)
        GrpFileDtls.Size = New Size(1120, 36)
        GrpFileDtls.TabIndex = 138
        GrpFileDtls.TabStop = False
        ' 
        ' BtnBrowseForFile
        ' 
        BtnBrowseForFile.BackColor = Color.FromArgb(CByte(249), CByte(249), CByte(249))
        BtnBrowseForFile.FlatStyle = FlatStyle.Flat
        BtnBrowseForFile.ForeColor = Color.Black
        BtnBrowseForFile.Location = New Point(1058, 7)
        BtnBrowseForFile.Margin = New Padding(2, 3, 2, 3)
        BtnBrowseForFile.Name = "BtnBrowseForFile"
        BtnBrowseForFile.Size = New Size(56, 25)
        BtnBrowseForFile.TabIndex = 56
        BtnBrowseForFile.Text = "Browse"
        BtnBrowseForFile.UseVisualStyleBackColor = False
        ' 
        ' TxtDefaultLocation
        ' 
        TxtDefaultLocation.Location = New Point(503, 9)
        TxtDefaultLocation.Margin = New Padding(2, 3, 2, 3)
        TxtDefaultLocation.Name = "TxtDefaultLocation"
        TxtDefaultLocation.Size = New Size(549, 20)
        TxtDefaultLocation.TabIndex = 55
        ' 
        ' Label41
        ' 
        Label41.AutoSize = True
        Label41.Location = New Point(382, 13)
        Label41.Margin = New Padding(2, 0, 2, 0)
        Label41.Name = "Label41"
        Label41.Size = New Size(85, 13)
        Label41.TabIndex = 119
        Label41.Text = "Default Location"
        ' 
        ' TxtNoOfHeadingLines
        ' 
        TxtNoOfHeadingLines.Location = New Point(140, 9)
        TxtNoOfHeadingLines.Margin = New Padding(2, 3, 2, 3)
        TxtNoOfHeadingLines.Name = "TxtNoOfHeadingLines"
        TxtNoOfHeadingLines.Size = New Size(28, 20)
        TxtNoOfHeadingLines.TabIndex = 54
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.Location = New Point(13, 17)
        Label40.Margin = New Padding(2, 0, 2, 0)
        Label40.Name = "Label40"
        Label40.Size = New Size(106, 13)
        Label40.TabIndex = 117
        Label40.Text = "No Of Heading Lines"
        ' 
        ' PnlCommandBoxes
        ' 
        PnlCommandBoxes.BackColor = Color.White
        PnlCommandBoxes.Controls.Add(BtnRestoreFromFile)
        PnlCommandBoxes.Controls.Add(BtnStoreToFile)
        PnlCommandBoxes.Controls.Add(BtnBFCancel)
        PnlCommandBoxes.Controls.Add(BtnBFSave)
        PnlCommandBoxes.Location = New Point(0, 458)
        PnlCommandBoxes.Margin = New Padding(2, 3, 2, 3)
        PnlCommandBoxes.Name = "PnlCommandBoxes"
        PnlCommandBoxes.Size = New Size(1120, 33)
        PnlCommandBoxes.TabIndex = 137
        ' 
        ' BtnRestoreFromFile
        ' 
        BtnRestoreFromFile.BackColor = Color.FromArgb(CByte(249), CByte(249), CByte(249))
        BtnRestoreFromFile.FlatStyle = FlatStyle.Flat
        BtnRestoreFromFile.Location = New Point(626, 5)
        BtnRestoreFromFile.Margin = New Padding(2, 3, 2, 3)
        BtnRestoreFromFile.Name = "BtnRestoreFromFile"
        BtnRestoreFromFile.Size = New Size(104, 25)
        BtnRestoreFromFile.TabIndex = 62
        BtnRestoreFromFile.Text = "Restore From file"
        BtnRestoreFromFile.UseVisualStyleBackColor = False
        ' 
        ' BtnStoreToFile
        ' 
        BtnStoreToFile.BackColor = Color.FromArgb(CByte(249), CByte(249), CByte(249))
        BtnStoreToFile.FlatStyle = FlatStyle.Flat
        BtnStoreToFile.Location = New Point(320, 3)
        BtnStoreToFile.Margin = New Padding(2, 3, 2, 3)
        BtnStoreToFile.Name = "BtnStoreToFile"
        BtnStoreToFile.Size = New Size(104, 25)
        BtnStoreToFile.TabIndex = 61
        BtnStoreToFile.Text = "Store To File"
        BtnStoreToFile.UseVisualStyleBackColor = False
        ' 
        ' BtnBFCancel
        ' 
        BtnBFCancel.BackColor = Color.FromArgb(CByte(249), CByte(249), CByte(249))
        BtnBFCancel.FlatStyle = FlatStyle.Flat
        BtnBFCancel.Location = New Point(1001, 3)
        BtnBFCancel.Margin = New Padding(2, 3, 2, 3)
        BtnBFCancel.Name = "BtnBFCancel"
        BtnBFCancel.Size = New Size(103, 25)
        BtnBFCancel.TabIndex = 63
        BtnBFCancel.Text = "&Cancel"
        BtnBFCancel.UseVisualStyleBackColor = False
        ' 
        ' BtnBFSave
        ' 
        BtnBFSave.BackColor = Color.FromArgb(CByte(249), CByte(249), CByte(249))
        BtnBFSave.FlatStyle = FlatStyle.Flat
        BtnBFSave.Location = New Point(2, 3)
        BtnBFSave.Margin = New Padding(2, 3, 2, 3)
        BtnBFSave.Name = "BtnBFSave"
        BtnBFSave.Size = New Size(104, 25)
        BtnBFSave.TabIndex = 60
        BtnBFSave.Text = "&Save"
        BtnBFSave.UseVisualStyleBackColor = False
        ' 
        ' GrpSupplierGeneral
        ' 
        GrpSupplierGeneral.Controls.Add(txtSFLocation)
        GrpSupplierGeneral.Controls.Add(Label125)
        GrpSupplierGeneral.Controls.Add(Label124)
        GrpSupplierGeneral.Controls.Add(TXTSFBarCode)
        GrpSupplierGeneral.Controls.Add(TXTSFInactive)
        GrpSupplierGeneral.Controls.Add(TXTSFCountryOfOrigin)
        GrpSupplierGeneral.Controls.Add(Label15)
        GrpSupplierGeneral.Controls.Add(Label17)
        GrpSupplierGeneral.Controls.Add(Label19)
        GrpSupplierGeneral.Controls.Add(TxtSFIntrastatDutyCode)
        GrpSupplierGeneral.Controls.Add(TxtSFSuppUnitQty)
        GrpSupplierGeneral.Controls.Add(TXTSFComCodeDesc)
        GrpSupplierGeneral.Controls.Add(TXTSFWeight)
        GrpSupplierGeneral.Controls.Add(Label9)
        GrpSupplierGeneral.Controls.Add(Label12)
        GrpSupplierGeneral.Controls.Add(Label13)
        GrpSupplierGeneral.Controls.Add(Label14)
        GrpSupplierGeneral.Controls.Add(Label30)
        GrpSupplierGeneral.Controls.Add(TxtSFItemType)
        GrpSupplierGeneral.Controls.Add(TxtSFDescription)
        GrpSupplierGeneral.Controls.Add(TxtSFCategory)
        GrpSupplierGeneral.Controls.Add(TxtSFIntraStatComCode)
        GrpSupplierGeneral.Controls.Add(TxtSFProductCode)
        GrpSupplierGeneral.Controls.Add(Label38)
        GrpSupplierGeneral.Controls.Add(Label11)
        GrpSupplierGeneral.Controls.Add(Label10)
        GrpSupplierGeneral.Controls.Add(Label8)
        GrpSupplierGeneral.Controls.Add(Label7)
        GrpSupplierGeneral.Controls.Add(Label6)
        GrpSupplierGeneral.Controls.Add(Label5)
        GrpSupplierGeneral.Controls.Add(Label4)
        GrpSupplierGeneral.Controls.Add(Label3)
        GrpSupplierGeneral.Controls.Add(Label2)
        GrpSupplierGeneral.Controls.Add(Label1)
        GrpSupplierGeneral.Location = New Point(11, 12)
        GrpSupplierGeneral.Margin = New Padding(2, 3, 2, 3)
        GrpSupplierGeneral.Name = "GrpSupplierGeneral"
        GrpSupplierGeneral.Padding = New Padding(2, 3, 2, 3)
        GrpSupplierGeneral.Size = New Size(182, 343)
        GrpSupplierGeneral.TabIndex = 139
        GrpSupplierGeneral.TabStop = False
        GrpSupplierGeneral.Text = "Details"
        ' 
        ' txtSFLocation
        ' 
        txtSFLocation.Location = New Point(118, 283)
        txtSFLocation.Margin = New Padding(2, 3, 2, 3)
        txtSFLocation.Name = "txtSFLocation"
        txtSFLocation.Size = New Size(28, 20)
        txtSFLocation.TabIndex = 12
        ' 
        ' Label125
        ' 
        Label125.AutoSize = True
        Label125.Location = New Point(9, 291)
        Label125.Margin = New Padding(2, 0, 2, 0)
        Label125.Name = "Label125"
        Label125.Size = New Size(48, 13)
        Label125.TabIndex = 356
        Label125.Text = "Location"
        ' 
        ' Label124
        ' 
        Label124.AutoSize = True
        Label124.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label124.Location = New Point(6, 48)
        Label124.Margin = New Padding(2, 0, 2, 0)
        Label124.Name = "Label124"
        Label124.Size = New Size(52, 14)
        Label124.TabIndex = 354
        Label124.Text = "Item Type"
        ' 
        ' TXTSFBarCode
        ' 
        TXTSFBarCode.Location = New Point(118, 238)
        TXTSFBarCode.Margin = New Padding(2, 3, 2, 3)
        TXTSFBarCode.Name = "TXTSFBarCode"
        TXTSFBarCode.Size = New Size(28, 20)
        TXTSFBarCode.TabIndex = 10
        ' 
        ' TXTSFInactive
        ' 
        TXTSFInactive.Location = New Point(118, 260)
        TXTSFInactive.Margin = New Padding(2, 3, 2, 3)
        TXTSFInactive.Name = "TXTSFInactive"
        TXTSFInactive.Size = New Size(28, 20)
        TXTSFInactive.TabIndex = 11
        ' 
        ' TXTSFCountryOfOrigin
        ' 
        TXTSFCountryOfOrigin.Location = New Point(118, 306)
        TXTSFCountryOfOrigin.Margin = New Padding(2, 3, 2, 3)
        TXTSFCountryOfOrigin.Name = "TXTSFCountryOfOrigin"
        TXTSFCountryOfOrigin.Size = New Size(28, 20)
        TXTSFCountryOfOrigin.TabIndex = 12
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(9, 241)
        Label15.Margin = New Padding(2, 0, 2, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(51, 13)
        Label15.TabIndex = 193
        Label15.Text = "Bar Code"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(9, 313)
        Label17.Margin = New Padding(2, 0, 2, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(85, 13)
        Label17.TabIndex = 191
        Label17.Text = "Country of Origin"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Location = New Point(9, 268)
        Label19.Margin = New Padding(2, 0, 2, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(45, 13)
        Label19.TabIndex = 190
        Label19.Text = "Inactive"
        ' 
        ' TxtSFIntrastatDutyCode
        ' 
        TxtSFIntrastatDutyCode.Location = New Point(118, 142)
        TxtSFIntrastatDutyCode.Margin = New Padding(2, 3, 2, 3)
        TxtSFIntrastatDutyCode.Name = "TxtSFIntrastatDutyCode"
        TxtSFIntrastatDutyCode.Size = New Size(28, 20)
        TxtSFIntrastatDutyCode.TabIndex = 6
        ' 
        ' TxtSFSuppUnitQty
        ' 
        TxtSFSuppUnitQty.Location = New Point(118, 165)
        TxtSFSuppUnitQty.Margin = New Padding(2, 3, 2, 3)
        TxtSFSuppUnitQty.Name = "TxtSFSuppUnitQty"
        TxtSFSuppUnitQty.Size = New Size(28, 20)
        TxtSFSuppUnitQty.TabIndex = 7
        ' 
        ' TXTSFComCodeDesc
        ' 
        TXTSFComCodeDesc.Location = New Point(118, 189)
        TXTSFComCodeDesc.Margin = New Padding(2, 3, 2, 3)
        TXTSFComCodeDesc.Name = "TXTSFComCodeDesc"
        TXTSFComCodeDesc.Size = New Size(28, 20)
        TXTSFComCodeDesc.TabIndex = 8
        ' 
        ' TXTSFWeight
        ' 
        TXTSFWeight.Location = New Point(118, 212)
        TXTSFWeight.Margin = New Padding(2, 3, 2, 3)
        TXTSFWeight.Name = "TXTSFWeight"
        TXTSFWeight.Size = New Size(28, 20)
        TXTSFWeight.TabIndex = 9
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(8, 146)
        Label9.Margin = New Padding(2, 0, 2, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(106, 13)
        Label9.TabIndex = 185
        Label9.Text = "Instratstat Duty Code"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(9, 219)
        Label12.Margin = New Padding(2, 0, 2, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(41, 13)
        Label12.TabIndex = 184
        Label12.Text = "Weight"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(9, 196)
        Label13.Margin = New Padding(2, 0, 2, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(84, 13)
        Label13.TabIndex = 183
        Label13.Text = "Com Code Desc"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(9, 173)
        Label14.Margin = New Padding(2, 0, 2, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(73, 13)
        Label14.TabIndex = 182
        Label14.Text = "Supp Unit Qty"
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Location = New Point(40, 219)
        Label30.Margin = New Padding(2, 0, 2, 0)
        Label30.Name = "Label30"
        Label30.Size = New Size(10, 13)
        Label30.TabIndex = 177
        Label30.Text = " "
        ' 
        ' TxtSFItemType
        ' 
        TxtSFItemType.Location = New Point(118, 45)
        TxtSFItemType.Margin = New Padding(2, 3, 2, 3)
        TxtSFItemType.Name = "TxtSFItemType"
        TxtSFItemType.Size = New Size(28, 20)
        TxtSFItemType.TabIndex = 1
        ' 
        ' TxtSFDescription
        ' 
        TxtSFDescription.Location = New Point(118, 68)
        TxtSFDescription.Margin = New Padding(2, 3, 2, 3)
        TxtSFDescription.Name = "TxtSFDescription"
        TxtSFDescription.Size = New Size(28, 20)
        TxtSFDescription.TabIndex = 2
        ' 
        ' TxtSFCategory
        ' 
        TxtSFCategory.Location = New Point(118, 91)
        TxtSFCategory.Margin = New Padding(2, 3, 2, 3)
        TxtSFCategory.Name = "TxtSFCategory"
        TxtSFCategory.Size = New Size(28, 20)
        TxtSFCategory.TabIndex = 4
        ' 
        ' TxtSFIntraStatComCode
        ' 
        TxtSFIntraStatComCode.Location = New Point(118, 115)
        TxtSFIntraStatComCode.Margin = New Padding(2, 3, 2, 3)
        TxtSFIntraStatComCode.Name = "TxtSFIntraStatComCode"
        TxtSFIntraStatComCode.Size = New Size(28, 20)
        TxtSFIntraStatComCode.TabIndex = 5
        ' 
        ' TxtSFProductCode
        ' 
        TxtSFProductCode.Location = New Point(118, 18)
        TxtSFProductCode.Margin = New Padding(2, 3, 2, 3)
        TxtSFProductCode.Name = "TxtSFProductCode"
        TxtSFProductCode.Size = New Size(28, 20)
        TxtSFProductCode.TabIndex = 0
        ' 
        ' Label38
        ' 
        Label38.AutoSize = True
        Label38.Location = New Point(40, 265)
        Label38.Margin = New Padding(2, 0, 2, 0)
        Label38.Name = "Label38"
        Label38.Size = New Size(10, 13)
        Label38.TabIndex = 150
        Label38.Text = " "
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(40, 315)
        Label11.Margin = New Padding(2, 0, 2, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(10, 13)
        Label11.TabIndex = 147
        Label11.Text = " "
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(40, 289)
        Label10.Margin = New Padding(2, 0, 2, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(10, 13)
        Label10.TabIndex = 146
        Label10.Text = " "
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(38, 196)
        Label8.Margin = New Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(10, 13)
        Label8.TabIndex = 144
        Label8.Text = " "
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(38, 171)
        Label7.Margin = New Padding(2, 0, 2, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(10, 13)
        Label7.TabIndex = 143
        Label7.Text = " "
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(38, 148)
        Label6.Margin = New Padding(2, 0, 2, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(10, 13)
        Label6.TabIndex = 142
        Label6.Text = " "
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(9, 123)
        Label5.Margin = New Padding(2, 0, 2, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(97, 13)
        Label5.TabIndex = 141
        Label5.Text = "Intrastat Com Code"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(8, 99)
        Label4.Margin = New Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(49, 13)
        Label4.TabIndex = 140
        Label4.Text = "Category"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(40, 243)
        Label3.Margin = New Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(10, 13)
        Label3.TabIndex = 139
        Label3.Text = " "
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(7, 73)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(60, 13)
        Label2.TabIndex = 138
        Label2.Text = "Description"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(6, 21)
        Label1.Margin = New Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(72, 13)
        Label1.TabIndex = 137
        Label1.Text = "Product Code"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label16)
        GroupBox1.Controls.Add(txtSFDepartment)
        GroupBox1.Controls.Add(txtSFECVATDescription)
        GroupBox1.Controls.Add(Label22)
        GroupBox1.Controls.Add(Label25)
        GroupBox1.Controls.Add(Label26)
        GroupBox1.Controls.Add(TxtSFPurchaseNominalCode)
        GroupBox1.Controls.Add(txtSFSupplierAccount)
        GroupBox1.Controls.Add(txtSFTaxCode)
        GroupBox1.Controls.Add(TxtSFPartNo)
        GroupBox1.Controls.Add(txtSFSalesNominalCode)
        GroupBox1.Controls.Add(Label27)
        GroupBox1.Controls.Add(Label28)
        GroupBox1.Controls.Add(Label29)
        GroupBox1.Controls.Add(Label31)
        GroupBox1.Controls.Add(Label32)
        GroupBox1.Controls.Add(Label33)
        GroupBox1.Controls.Add(Label34)
        GroupBox1.Controls.Add(Label35)
        GroupBox1.Controls.Add(Label36)
        GroupBox1.Controls.Add(Label37)
        GroupBox1.Controls.Add(Label39)
        GroupBox1.Location = New Point(219, 12)
        GroupBox1.Margin = New Padding(2, 3, 2, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(2, 3, 2, 3)
        GroupBox1.Size = New Size(182, 216)
        GroupBox1.TabIndex = 140
        GroupBox1.TabStop = False
        GroupBox1.Text = "Defaults"
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label16.Location = New Point(6, 48)
        Label16.Margin = New Padding(2, 0, 2, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(105, 14)
        Label16.TabIndex = 354
        Label16.Text = "Purchase Nom Code"
        ' 
        ' txtSFDepartment
        ' 
        txtSFDepartment.Location = New Point(118, 142)
        txtSFDepartment.Margin = New Padding(2, 3, 2, 3)
        txtSFDepartment.Name = "txtSFDepartment"
        txtSFDepartment.Size = New Size(28, 20)
        txtSFDepartment.TabIndex = 18
        ' 
        ' txtSFECVATDescription
        ' 
        txtSFECVATDescription.Location = New Point(118, 165)
        txtSFECVATDescription.Margin = New Padding(2, 3, 2, 3)
        txtSFECVATDescription.Name = "txtSFECVATDescription"
        txtSFECVATDescription.Size = New Size(28, 20)
        txtSFECVATDescription.TabIndex = 19
        txtSFECVATDescription.Visible = False
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(6, 146)
        Label22.Margin = New Padding(2, 0, 2, 0)
        Label22.Name = "Label22"
        Label22.Size = New Size(62, 13)
        Label22.TabIndex = 185
        Label22.Text = "Department"
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Location = New Point(6, 173)
        Label25.Margin = New Padding(2, 0, 2, 0)
        Label25.Name = "Label25"
        Label25.Size = New Size(101, 13)
        Label25.TabIndex = 182
        Label25.Text = "EC VAT Description"
        Label25.Visible = False
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(40, 219)
        Label26.Margin = New Padding(2, 0, 2, 0)
        Label26.Name = "Label26"
        Label26.Size = New Size(10, 13)
        Label26.TabIndex = 177
        Label26.Text = " "
        ' 
        ' TxtSFPurchaseNominalCode
        ' 
        TxtSFPurchaseNominalCode.Location = New Point(118, 45)
        TxtSFPurchaseNominalCode.Margin = New Padding(2, 3, 2, 3)
        TxtSFPurchaseNominalCode.Name = "TxtSFPurchaseNominalCode"
        TxtSFPurchaseNominalCode.Size = New Size(28, 20)
        TxtSFPurchaseNominalCode.TabIndex = 14
        ' 
        ' txtSFSupplierAccount
        ' 
        txtSFSupplierAccount.Location = New Point(118, 68)
        txtSFSupplierAccount.Margin = New Padding(2, 3, 2, 3)
        txtSFSupplierAccount.Name = "txtSFSupplierAccount"
        txtSFSupplierAccount.Size = New Size(28, 20)
        txtSFSupplierAccount.TabIndex = 15
        ' 
        ' txtSFTaxCode
        ' 
        txtSFTaxCode.Location = New Point(118, 91)
        txtSFTaxCode.Margin = New Padding(2, 3, 2, 3)
        txtSFTaxCode.Name = "txtSFTaxCode"
        txtSFTaxCode.Size = New Size(28, 20)
        txtSFTaxCode.TabIndex = 16
        ' 
        ' TxtSFPartNo
        ' 
        TxtSFPartNo.Location = New Point(118, 115)
        TxtSFPartNo.Margin = New Padding(2, 3, 2, 3)
        TxtSFPartNo.Name = "TxtSFPartNo"
        TxtSFPartNo.Size = New Size(28, 20)
        TxtSFPartNo.TabIndex = 17
        ' 
        ' txtSFSalesNominalCode
        ' 
        txtSFSalesNominalCode.Location = New Point(118, 18)
        txtSFSalesNominalCode.Margin = New Padding(2, 3, 2, 3)
        txtSFSalesNominalCode.Name = "txtSFSalesNominalCode"
        txtSFSalesNominalCode.Size = New Size(28, 20)
        txtSFSalesNominalCode.TabIndex = 13
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Location = New Point(40, 265)
        Label27.Margin = New Padding(2, 0, 2, 0)
        Label27.Name = "Label27"
        Label27.Size = New Size(10, 13)
        Label27.TabIndex = 150
        Label27.Text = " "
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Location = New Point(40, 315)
        Label28.Margin = New Padding(2, 0, 2, 0)
        Label28.Name = "Label28"
        Label28.Size = New Size(10, 13)
        Label28.TabIndex = 147
        Label28.Text = " "
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Location = New Point(40, 289)
        Label29.Margin = New Padding(2, 0, 2, 0)
        Label29.Name = "Label29"
        Label29.Size = New Size(10, 13)
        Label29.TabIndex = 146
        Label29.Text = " "
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Location = New Point(38, 196)
        Label31.Margin = New Padding(2, 0, 2, 0)
        Label31.Name = "Label31"
        Label31.Size = New Size(10, 13)
        Label31.TabIndex = 144
        Label31.Text = " "
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.Location = New Point(38, 171)
        Label32.Margin = New Padding(2, 0, 2, 0)
        Label32.Name = "Label32"
        Label32.Size = New Size(10, 13)
        Label32.TabIndex = 143
        Label32.Text = " "
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Location = New Point(38, 148)
        Label33.Margin = New Padding(2, 0, 2, 0)
        Label33.Name = "Label33"
        Label33.Size = New Size(10, 13)
        Label33.TabIndex = 142
        Label33.Text = " "
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Location = New Point(6, 123)
        Label34.Margin = New Padding(2, 0, 2, 0)
        Label34.Name = "Label34"
        Label34.Size = New Size(46, 13)
        Label34.TabIndex = 141
        Label34.Text = "Part No."
        ' 
        ' Label35
        ' 
        Label35.AutoSize = True
        Label35.Location = New Point(6, 99)
        Label35.Margin = New Padding(2, 0, 2, 0)
        Label35.Name = "Label35"
        Label35.Size = New Size(53, 13)
        Label35.TabIndex = 140
        Label35.Text = "Tax Code"
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Location = New Point(40, 243)
        Label36.Margin = New Padding(2, 0, 2, 0)
        Label36.Name = "Label36"
        Label36.Size = New Size(10, 13)
        Label36.TabIndex = 139
        Label36.Text = " "
        ' 
        ' Label37
        ' 
        Label37.AutoSize = True
        Label37.Location = New Point(6, 73)
        Label37.Margin = New Padding(2, 0, 2, 0)
        Label37.Name = "Label37"
        Label37.Size = New Size(67, 13)
        Label37.TabIndex = 138
        Label37.Text = "Supplier A/C"
        ' 
        ' Label39
        ' 
        Label39.AutoSize = True
        Label39.Location = New Point(6, 21)
        Label39.Margin = New Padding(2, 0, 2, 0)
        Label39.Name = "Label39"
        Label39.Size = New Size(86, 13)
        Label39.TabIndex = 137
        Label39.Text = "Sales Nom Code"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(Label18)
        GroupBox2.Controls.Add(Label23)
        GroupBox2.Controls.Add(TxtSFLastCostPRiceDisc)
        GroupBox2.Controls.Add(TxtSFLastCostPriceStd)
        GroupBox2.Controls.Add(Label24)
        GroupBox2.Controls.Add(Label42)
        GroupBox2.Controls.Add(Label43)
        GroupBox2.Controls.Add(Label44)
        GroupBox2.Controls.Add(Label45)
        GroupBox2.Controls.Add(Label46)
        GroupBox2.Controls.Add(Label49)
        GroupBox2.Controls.Add(Label51)
        GroupBox2.Location = New Point(424, 12)
        GroupBox2.Margin = New Padding(2, 3, 2, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New Padding(2, 3, 2, 3)
        GroupBox2.Size = New Size(182, 111)
        GroupBox2.TabIndex = 141
        GroupBox2.TabStop = False
        GroupBox2.Text = "Ordering"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label18.Location = New Point(6, 48)
        Label18.Margin = New Padding(2, 0, 2, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(109, 14)
        Label18.TabIndex = 354
        Label18.Text = "Last Cost Price(Disc)"
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Location = New Point(40, 219)
        Label23.Margin = New Padding(2, 0, 2, 0)
        Label23.Name = "Label23"
        Label23.Size = New Size(10, 13)
        Label23.TabIndex = 177
        Label23.Text = " "
        ' 
        ' TxtSFLastCostPRiceDisc
        ' 
        TxtSFLastCostPRiceDisc.Location = New Point(118, 45)
        TxtSFLastCostPRiceDisc.Margin = New Padding(2, 3, 2, 3)
        TxtSFLastCostPRiceDisc.Name = "TxtSFLastCostPRiceDisc"
        TxtSFLastCostPRiceDisc.Size = New Size(28, 20)
        TxtSFLastCostPRiceDisc.TabIndex = 22
        ' 
        ' TxtSFLastCostPriceStd
        ' 
        TxtSFLastCostPriceStd.Location = New Point(118, 18)
        TxtSFLastCostPriceStd.Margin = New Padding(2, 3, 2, 3)
        TxtSFLastCostPriceStd.Name = "TxtSFLastCostPriceStd"
        TxtSFLastCostPriceStd.Size = New Size(28, 20)
        TxtSFLastCostPriceStd.TabIndex = 21
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Location = New Point(40, 265)
        Label24.Margin = New Padding(2, 0, 2, 0)
        Label24.Name = "Label24"
        Label24.Size = New Size(10, 13)
        Label24.TabIndex = 150
        Label24.Text = " "
        ' 
        ' Label42
        ' 
        Label42.AutoSize = True
        Label42.Location = New Point(40, 315)
        Label42.Margin = New Padding(2, 0, 2, 0)
        Label42.Name = "Label42"
        Label42.Size = New Size(10, 13)
        Label42.TabIndex = 147
        Label42.Text = " "
        ' 
        ' Label43
        ' 
        Label43.AutoSize = True
        Label43.Location = New Point(40, 289)
        Label43.Margin = New Padding(2, 0, 2, 0)
        Label43.Name = "Label43"
        Label43.Size = New Size(10, 13)
        Label43.TabIndex = 146
        Label43.Text = " "
        ' 
        ' Label44
        ' 
        Label44.AutoSize = True
        Label44.Location = New Point(38, 196)
        Label44.Margin = New Padding(2, 0, 2, 0)
        Label44.Name = "Label44"
        Label44.Size = New Size(10, 13)
        Label44.TabIndex = 144
        Label44.Text = " "
        ' 
        ' Label45
        ' 
        Label45.AutoSize = True
        Label45.Location = New Point(38, 171)
        Label45.Margin = New Padding(2, 0, 2, 0)
        Label45.Name = "Label45"
        Label45.Size = New Size(10, 13)
        Label45.TabIndex = 143
        Label45.Text = " "
        ' 
        ' Label46
        ' 
        Label46.AutoSize = True
        Label46.Location = New Point(38, 148)
        Label46.Margin = New Padding(2, 0, 2, 0)
        Label46.Name = "Label46"
        Label46.Size = New Size(10, 13)
        Label46.TabIndex = 142
        Label46.Text = " "
        ' 
        ' Label49
        ' 
        Label49.AutoSize = True
        Label49.Location = New Point(40, 243)
        Label49.Margin = New Padding(2, 0, 2, 0)
        Label49.Name = "Label49"
        Label49.Size = New Size(10, 13)
        Label49.TabIndex = 139
        Label49.Text = " "
        ' 
        ' Label51
        ' 
        Label51.AutoSize = True
        Label51.Location = New Point(6, 21)
        Label51.Margin = New Padding(2, 0, 2, 0)
        Label51.Name = "Label51"
        Label51.Size = New Size(98, 13)
        Label51.TabIndex = 137
        Label51.Text = "Last Cost Price(std)"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(Label20)
        GroupBox3.Controls.Add(Label21)
        GroupBox3.Controls.Add(txtSFUnitOFSale)
        GroupBox3.Controls.Add(TxtSFSalesPrice)
        GroupBox3.Controls.Add(Label47)
        GroupBox3.Controls.Add(Label48)
        GroupBox3.Controls.Add(Label50)
        GroupBox3.Controls.Add(Label52)
        GroupBox3.Controls.Add(Label53)
        GroupBox3.Controls.Add(Label54)
        GroupBox3.Controls.Add(Label55)
        GroupBox3.Controls.Add(Label56)
        GroupBox3.Location = New Point(424, 134)
        GroupBox3.Margin = New Padding(2, 3, 2, 3)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Padding = New Padding(2, 3, 2, 3)
        GroupBox3.Size = New Size(182, 94)
        GroupBox3.TabIndex = 142
        GroupBox3.TabStop = False
        GroupBox3.Text = "Sales Price"
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label20.Location = New Point(6, 48)
        Label20.Margin = New Padding(2, 0, 2, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(64, 14)
        Label20.TabIndex = 354
        Label20.Text = "Unit Of Sale"
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(40, 219)
        Label21.Margin = New Padding(2, 0, 2, 0)
        Label21.Name = "Label21"
        Label21.Size = New Size(10, 13)
        Label21.TabIndex = 177
        Label21.Text = " "
        ' 
        ' txtSFUnitOFSale
        ' 
        txtSFUnitOFSale.Location = New Point(118, 45)
        txtSFUnitOFSale.Margin = New Padding(2, 3, 2, 3)
        txtSFUnitOFSale.Name = "txtSFUnitOFSale"
        txtSFUnitOFSale.Size = New Size(28, 20)
        txtSFUnitOFSale.TabIndex = 24
        ' 
        ' TxtSFSalesPrice
        ' 
        TxtSFSalesPrice.Location = New Point(118, 18)
        TxtSFSalesPrice.Margin = New Padding(2, 3, 2, 3)
        TxtSFSalesPrice.Name = "TxtSFSalesPrice"
        TxtSFSalesPrice.Size = New Size(28, 20)
        TxtSFSalesPrice.TabIndex = 23
        ' 
        ' Label47
        ' 
        Label47.AutoSize = True
        Label47.Location = New Point(40, 265)
        Label47.Margin = New Padding(2, 0, 2, 0)
        Label47.Name = "Label47"
        Label47.Size = New Size(10, 13)
        Label47.TabIndex = 150
        Label47.Text = " "
        ' 
        ' Label48
        ' 
        Label48.AutoSize = True
        Label48.Location = New Point(40, 315)
        Label48.Margin = New Padding(2, 0, 2, 0)
        Label48.Name = "Label48"
        Label48.Size = New Size(10, 13)
        Label48.TabIndex = 147
        Label48.Text = " "
        ' 
        ' Label50
        ' 
        Label50.AutoSize = True
        Label50.Location = New Point(40, 289)
        Label50.Margin = New Padding(2, 0, 2, 0)
        Label50.Name = "Label50"
        Label50.Size = New Size(10, 13)
        Label50.TabIndex = 146
        Label50.Text = " "
        ' 
        ' Label52
        ' 
        Label52.AutoSize = True
        Label52.Location = New Point(38, 196)
        Label52.Margin = New Padding(2, 0, 2, 0)
        Label52.Name = "Label52"
        Label52.Size = New Size(10, 13)
        Label52.TabIndex = 144
        Label52.Text = " "
        ' 
        ' Label53
        ' 
        Label53.AutoSize = True
        Label53.Location = New Point(38, 171)
        Label53.Margin = New Padding(2, 0, 2, 0)
        Label53.Name = "Label53"
        Label53.Size = New Size(10, 13)
        Label53.TabIndex = 143
        Label53.Text = " "
        ' 
        ' Label54
        ' 
        Label54.AutoSize = True
        Label54.Location = New Point(38, 148)
        Label54.Margin = New Padding(2, 0, 2, 0)
        Label54.Name = "Label54"
        Label54.Size = New Size(10, 13)
        Label54.TabIndex = 142
        Label54.Text = " "
        ' 
        ' Label55
        ' 
        Label55.AutoSize = True
        Label55.Location = New Point(40, 243)
        Label55.Margin = New Padding(2, 0, 2, 0)
        Label55.Name = "Label55"
        Label55.Size = New Size(10, 13)
        Label55.TabIndex = 139
        Label55.Text = " "
        ' 
        ' Label56
        ' 
        Label56.AutoSize = True
        Label56.Location = New Point(6, 21)
        Label56.Margin = New Padding(2, 0, 2, 0)
        Label56.Name = "Label56"
        Label56.Size = New Size(31, 13)
        Label56.TabIndex = 137
        Label56.Text = "Price"
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(Label57)
        GroupBox4.Controls.Add(Label58)
        GroupBox4.Controls.Add(txtSFSTockTakeQty)
        GroupBox4.Controls.Add(txtSFStockTakeDate)
        GroupBox4.Controls.Add(Label59)
        GroupBox4.Controls.Add(Label60)
        GroupBox4.Controls.Add(Label61)
        GroupBox4.Controls.Add(Label62)
        GroupBox4.Controls.Add(Label63)
        GroupBox4.Controls.Add(Label64)
        GroupBox4.Controls.Add(Label65)
        GroupBox4.Controls.Add(Label66)
        GroupBox4.Location = New Point(424, 253)
        GroupBox4.Margin = New Padding(2, 3, 2, 3)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Padding = New Padding(2, 3, 2, 3)
        GroupBox4.Size = New Size(182, 97)
        GroupBox4.TabIndex = 143
        GroupBox4.TabStop = False
        GroupBox4.Text = "Stock Take"
        ' 
        ' Label57
        ' 
        Label57.AutoSize = True
        Label57.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label57.Location = New Point(6, 48)
        Label57.Margin = New Padding(2, 0, 2, 0)
        Label57.Name = "Label57"
        Label57.Size = New Size(47, 14)
        Label57.TabIndex = 354
        Label57.Text = "Quantity"
        ' 
        ' Label58
        ' 
        Label58.AutoSize = True
        Label58.Location = New Point(40, 219)
        Label58.Margin = New Padding(2, 0, 2, 0)
        Label58.Name = "Label58"
        Label58.Size = New Size(10, 13)
        Label58.TabIndex = 177
        Label58.Text = " "
        ' 
        ' txtSFSTockTakeQty
        ' 
        txtSFSTockTakeQty.Location = New Point(118, 45)
        txtSFSTockTakeQty.Margin = New Padding(2, 3, 2, 3)
        txtSFSTockTakeQty.Name = "txtSFSTockTakeQty"
        txtSFSTockTakeQty.Size = New Size(28, 20)
        txtSFSTockTakeQty.TabIndex = 26
        ' 
        ' txtSFStockTakeDate
        ' 
        txtSFStockTakeDate.Location = New Point(118, 18)
        txtSFStockTakeDate.Margin = New Padding(2, 3, 2, 3)
        txtSFStockTakeDate.Name = "txtSFStockTakeDate"
        txtSFStockTakeDate.Size = New Size(28, 20)
        txtSFStockTakeDate.TabIndex = 25
        ' 
        ' Label59
        ' 
        Label59.AutoSize = True
        Label59.Location = New Point(40, 265)
        Label59.Margin = New Padding(2, 0, 2, 0)
        Label59.Name = "Label59"
        Label59.Size = New Size(10, 13)
        Label59.TabIndex = 150
        Label59.Text = " "
        ' 
        ' Label60
        ' 
        Label60.AutoSize = True
        Label60.Location = New Point(40, 315)
        Label60.Margin = New Padding(2, 0, 2, 0)
        Label60.Name = "Label60"
        Label60.Size = New Size(10, 13)
        Label60.TabIndex = 147
        Label60.Text = " "
        ' 
        ' Label61
        ' 
        Label61.AutoSize = True
        Label61.Location = New Point(40, 289)
        Label61.Margin = New Padding(2, 0, 2, 0)
        Label61.Name = "Label61"
        Label61.Size = New Size(10, 13)
        Label61.TabIndex = 146
        Label61.Text = " "
        ' 
        ' Label62
        ' 
        Label62.AutoSize = True
        Label62.Location = New Point(38, 196)
        Label62.Margin = New Padding(2, 0, 2, 0)
        Label62.Name = "Label62"
        Label62.Size = New Size(10, 13)
        Label62.TabIndex = 144
        Label62.Text = " "
        ' 
        ' Label63
        ' 
        Label63.AutoSize = True
        Label63.Location = New Point(38, 171)
        Label63.Margin = New Padding(2, 0, 2, 0)
        Label63.Name = "Label63"
        Label63.Size = New Size(10, 13)
        Label63.TabIndex = 143
        Label63.Text = " "
        ' 
        ' Label64
        ' 
        Label64.AutoSize = True
        Label64.Location = New Point(38, 148)
        Label64.Margin = New Padding(2, 0, 2, 0)
        Label64.Name = "Label64"
        Label64.Size = New Size(10, 13)
        Label64.TabIndex = 142
        Label64.Text = " "
        ' 
        ' Label65
        ' 
        Label65.AutoSize = True
        Label65.Location = New Point(40, 243)
        Label65.Margin = New Padding(2, 0, 2, 0)
        Label65.Name = "Label65"
        Label65.Size = New Size(10, 13)
        Label65.TabIndex = 139
        Label65.Text = " "
        ' 
        ' Label66
        ' 
        Label66.AutoSize = True
        Label66.Location = New Point(6, 21)
        Label66.Margin = New Padding(2, 0, 2, 0)
        Label66.Name = "Label66"
        Label66.Size = New Size(30, 13)
        Label66.TabIndex = 137
        Label66.Text = "Date"
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(Label67)
        GroupBox5.Controls.Add(txtSFCAtegoryB)
        GroupBox5.Controls.Add(TxtSFCategoryC)
        GroupBox5.Controls.Add(Label68)
        GroupBox5.Controls.Add(Label69)
        GroupBox5.Controls.Add(Label70)
        GroupBox5.Controls.Add(txtSFDetails)
        GroupBox5.Controls.Add(txtSFPublishToWeb)
        GroupBox5.Controls.Add(txtSFSpecialOffer)
        GroupBox5.Controls.Add(txtSFCategoryA)
        GroupBox5.Controls.Add(txtSFWebDescription)
        GroupBox5.Controls.Add(Label71)
        GroupBox5.Controls.Add(Label72)
        GroupBox5.Controls.Add(Label73)
        GroupBox5.Controls.Add(Label74)
        GroupBox5.Controls.Add(Label75)
        GroupBox5.Controls.Add(Label76)
        GroupBox5.Controls.Add(Label77)
        GroupBox5.Controls.Add(Label78)
        GroupBox5.Controls.Add(Label79)
        GroupBox5.Controls.Add(Label80)
        GroupBox5.Controls.Add(Label81)
        GroupBox5.Location = New Point(635, 9)
        GroupBox5.Margin = New Padding(2, 3, 2, 3)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Padding = New Padding(2, 3, 2, 3)
        GroupBox5.Size = New Size(182, 343)
        GroupBox5.TabIndex = 144
        GroupBox5.TabStop = False
        GroupBox5.Text = "Web Defaults"
        ' 
        ' Label67
        ' 
        Label67.AutoSize = True
        Label67.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label67.Location = New Point(6, 48)
        Label67.Margin = New Padding(2, 0, 2, 0)
        Label67.Name = "Label67"
        Label67.Size = New Size(39, 14)
        Label67.TabIndex = 354
        Label67.Text = "Details"
        ' 
        ' txtSFCAtegoryB
        ' 
        txtSFCAtegoryB.Location = New Point(118, 142)
        txtSFCAtegoryB.Margin = New Padding(2, 3, 2, 3)
        txtSFCAtegoryB.Name = "txtSFCAtegoryB"
        txtSFCAtegoryB.Size = New Size(28, 20)
        txtSFCAtegoryB.TabIndex = 32
        ' 
        ' TxtSFCategoryC
        ' 
        TxtSFCategoryC.Location = New Point(118, 165)
        TxtSFCategoryC.Margin = New Padding(2, 3, 2, 3)
        TxtSFCategoryC.Name = "TxtSFCategoryC"
        TxtSFCategoryC.Size = New Size(28, 20)
        TxtSFCategoryC.TabIndex = 33
        ' 
        ' Label68
        ' 
        Label68.AutoSize = True
        Label68.Location = New Point(6, 146)
        Label68.Margin = New Padding(2, 0, 2, 0)
        Label68.Name = "Label68"
        Label68.Size = New Size(59, 13)
        Label68.TabIndex = 185
        Label68.Text = "Category B"
        ' 
        ' Label69
        ' 
        Label69.AutoSize = True
        Label69.Location = New Point(6, 173)
        Label69.Margin = New Padding(2, 0, 2, 0)
        Label69.Name = "Label69"
        Label69.Size = New Size(59, 13)
        Label69.TabIndex = 182
        Label69.Text = "Category C"
        ' 
        ' Label70
        ' 
        Label70.AutoSize = True
        Label70.Location = New Point(40, 219)
        Label70.Margin = New Padding(2, 0, 2, 0)
        Label70.Name = "Label70"
        Label70.Size = New Size(10, 13)
        Label70.TabIndex = 177
        Label70.Text = " "
        ' 
        ' txtSFDetails
        ' 
        txtSFDetails.Location = New Point(118, 45)
        txtSFDetails.Margin = New Padding(2, 3, 2, 3)
        txtSFDetails.Name = "txtSFDetails"
        txtSFDetails.Size = New Size(28, 20)
        txtSFDetails.TabIndex = 28
        ' 
        ' txtSFPublishToWeb
        ' 
        txtSFPublishToWeb.Location = New Point(118, 68)
        txtSFPublishToWeb.Margin = New Padding(2, 3, 2, 3)
        txtSFPublishToWeb.Name = "txtSFPublishToWeb"
        txtSFPublishToWeb.Size = New Size(28, 20)
        txtSFPublishToWeb.TabIndex = 29
        ' 
        ' txtSFSpecialOffer
        ' 
        txtSFSpecialOffer.Location = New Point(118, 91)
        txtSFSpecialOffer.Margin = New Padding(2, 3, 2, 3)
        txtSFSpecialOffer.Name = "txtSFSpecialOffer"
        txtSFSpecialOffer.Size = New Size(28, 20)
        txtSFSpecialOffer.TabIndex = 30
        ' 
        ' txtSFCategoryA
        ' 
        txtSFCategoryA.Location = New Point(118, 115)
        txtSFCategoryA.Margin = New Padding(2, 3, 2, 3)
        txtSFCategoryA.Name = "txtSFCategoryA"
        txtSFCategoryA.Size = New Size(28, 20)
        txtSFCategoryA.TabIndex = 31
        ' 
        ' txtSFWebDescription
        ' 
        txtSFWebDescription.Location = New Point(118, 18)
        txtSFWebDescription.Margin = New Padding(2, 3, 2, 3)
        txtSFWebDescription.Name = "txtSFWebDescription"
        txtSFWebDescription.Size = New Size(28, 20)
        txtSFWebDescription.TabIndex = 27
        ' 
        ' Label71
        ' 
        Label71.AutoSize = True
        Label71.Location = New Point(40, 265)
        Label71.Margin = New Padding(2, 0, 2, 0)
        Label71.Name = "Label71"
        Label71.Size = New Size(10, 13)
        Label71.TabIndex = 150
        Label71.Text = " "
        ' 
        ' Label72
        ' 
        Label72.AutoSize = True
        Label72.Location = New Point(40, 315)
        Label72.Margin = New Padding(2, 0, 2, 0)
        Label72.Name = "Label72"
        Label72.Size = New Size(10, 13)
        Label72.TabIndex = 147
        Label72.Text = " "
        ' 
        ' Label73
        ' 
        Label73.AutoSize = True
        Label73.Location = New Point(40, 289)
        Label73.Margin = New Padding(2, 0, 2, 0)
        Label73.Name = "Label73"
        Label73.Size = New Size(10, 13)
        Label73.TabIndex = 146
        Label73.Text = " "
        ' 
        ' Label74
        ' 
        Label74.AutoSize = True
        Label74.Location = New Point(38, 196)
        Label74.Margin = New Padding(2, 0, 2, 0)
        Label74.Name = "Label74"
        Label74.Size = New Size(10, 13)
        Label74.TabIndex = 144
        Label74.Text = " "
        ' 
        ' Label75
        ' 
        Label75.AutoSize = True
        Label75.Location = New Point(38, 171)
        Label75.Margin = New Padding(2, 0, 2, 0)
        Label75.Name = "Label75"
        Label75.Size = New Size(10, 13)
        Label75.TabIndex = 143
        Label75.Text = " "
        ' 
        ' Label76
        ' 
        Label76.AutoSize = True
        Label76.Location = New Point(38, 148)
        Label76.Margin = New Padding(2, 0, 2, 0)
        Label76.Name = "Label76"
        Label76.Size = New Size(10, 13)
        Label76.TabIndex = 142
        Label76.Text = " "
        ' 
        ' Label77
        ' 
        Label77.AutoSize = True
        Label77.Location = New Point(6, 123)
        Label77.Margin = New Padding(2, 0, 2, 0)
        Label77.Name = "Label77"
        Label77.Size = New Size(59, 13)
        Label77.TabIndex = 141
        Label77.Text = "Category A"
        ' 
        ' Label78
        ' 
        Label78.AutoSize = True
        Label78.Location = New Point(6, 99)
        Label78.Margin = New Padding(2, 0, 2, 0)
        Label78.Name = "Label78"
        Label78.Size = New Size(68, 13)
        Label78.TabIndex = 140
        Label78.Text = "Special Offer"
        ' 
        ' Label79
        ' 
        Label79.AutoSize = True
        Label79.Location = New Point(40, 243)
        Label79.Margin = New Padding(2, 0, 2, 0)
        Label79.Name = "Label79"
        Label79.Size = New Size(10, 13)
        Label79.TabIndex = 139
        Label79.Text = " "
        ' 
        ' Label80
        ' 
        Label80.AutoSize = True
        Label80.Location = New Point(6, 73)
        Label80.Margin = New Padding(2, 0, 2, 0)
        Label80.Name = "Label80"
        Label80.Size = New Size(79, 13)
        Label80.TabIndex = 138
        Label80.Text = "Publish to Web"
        ' 
        ' Label81
        ' 
        Label81.AutoSize = True
        Label81.Location = New Point(6, 21)
        Label81.Margin = New Padding(2, 0, 2, 0)
        Label81.Name = "Label81"
        Label81.Size = New Size(60, 13)
        Label81.TabIndex = 137
        Label81.Text = "Description"
        ' 
        ' GroupBox6
        ' 
        GroupBox6.Controls.Add(Label102)
        GroupBox6.Controls.Add(txtSFDisc9Percent)
        GroupBox6.Controls.Add(txtSFDisc10Qty)
        GroupBox6.Controls.Add(txtSFDisc10Percent)
        GroupBox6.Controls.Add(Label104)
        GroupBox6.Controls.Add(Label106)
        GroupBox6.Controls.Add(Label107)
        GroupBox6.Controls.Add(Label108)
        GroupBox6.Controls.Add(txtSFDisc7Percent)
        GroupBox6.Controls.Add(txtSfDisc8Qty)
        GroupBox6.Controls.Add(txtSFDisc8Percent)
        GroupBox6.Controls.Add(txtSFDisc9Qty)
        GroupBox6.Controls.Add(txtSFDisc7Qty)
        GroupBox6.Controls.Add(Label109)
        GroupBox6.Controls.Add(Label110)
        GroupBox6.Controls.Add(Label111)
        GroupBox6.Controls.Add(Label112)
        GroupBox6.Controls.Add(Label113)
        GroupBox6.Controls.Add(Label114)
        GroupBox6.Controls.Add(Label115)
        GroupBox6.Controls.Add(Label116)
        GroupBox6.Controls.Add(Label82)
        GroupBox6.Controls.Add(txtSFDisc5Percent)
        GroupBox6.Controls.Add(txtSFDisc6Qty)
        GroupBox6.Controls.Add(txtSFDisc6Percent)
        GroupBox6.Controls.Add(Label83)
        GroupBox6.Controls.Add(Label84)
        GroupBox6.Controls.Add(Label85)
        GroupBox6.Controls.Add(txtSFDisc3Percent)
        GroupBox6.Controls.Add(txtSFDisc4Qty)
        GroupBox6.Controls.Add(txtSFDisc4Percent)
        GroupBox6.Controls.Add(txtSFDisc5Qty)
        GroupBox6.Controls.Add(Label86)
        GroupBox6.Controls.Add(Label87)
        GroupBox6.Controls.Add(Label88)
        GroupBox6.Controls.Add(Label89)
        GroupBox6.Controls.Add(Label90)
        GroupBox6.Controls.Add(txtSFDisc1Percent)
        GroupBox6.Controls.Add(txtSFDisc2Qty)
        GroupBox6.Controls.Add(txtSFDisc2Percent)
        GroupBox6.Controls.Add(txtSFDisc3Qty)
        GroupBox6.Controls.Add(txtSFDisc1Qty)
        GroupBox6.Controls.Add(Label91)
        GroupBox6.Controls.Add(Label92)
        GroupBox6.Controls.Add(Label93)
        GroupBox6.Controls.Add(Label94)
        GroupBox6.Controls.Add(Label95)
        GroupBox6.Controls.Add(Label96)
        GroupBox6.Controls.Add(Label97)
        GroupBox6.Controls.Add(Label98)
        GroupBox6.Controls.Add(Label99)
        GroupBox6.Controls.Add(Label100)
        GroupBox6.Controls.Add(Label101)
        GroupBox6.Location = New Point(839, 12)
        GroupBox6.Margin = New Padding(2, 3, 2, 3)
        GroupBox6.Name = "GroupBox6"
        GroupBox6.Padding = New Padding(2, 3, 2, 3)
        GroupBox6.Size = New Size(265, 343)
        GroupBox6.TabIndex = 145
        GroupBox6.TabStop = False
        GroupBox6.Text = "Discount A"
        ' 
        ' Label102
        ' 
        Label102.AutoSize = True
        Label102.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label102.Location = New Point(138, 45)
        Label102.Margin = New Padding(2, 0, 2, 0)
        Label102.Name = "Label102"
        Label102.Size = New Size(55, 14)
        Label102.TabIndex = 379
        Label102.Text = "Level 7 %"
        ' 
        ' txtSFDisc9Percent
        ' 
        txtSFDisc9Percent.Location = New Point(220, 139)
        txtSFDisc9Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc9Percent.Name = "txtSFDisc9Percent"
        txtSFDisc9Percent.Size = New Size(28, 20)
        txtSFDisc9Percent.TabIndex = 51
        ' 
        ' txtSFDisc10Qty
        ' 
        txtSFDisc10Qty.Location = New Point(220, 162)
        txtSFDisc10Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc10Qty.Name = "txtSFDisc10Qty"
        txtSFDisc10Qty.Size = New Size(28, 20)
        txtSFDisc10Qty.TabIndex = 52
        ' 
        ' txtSFDisc10Percent
        ' 
        txtSFDisc10Percent.Location = New Point(220, 186)
        txtSFDisc10Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc10Percent.Name = "txtSFDisc10Percent"
        txtSFDisc10Percent.Size = New Size(28, 20)
        txtSFDisc10Percent.TabIndex = 53
        ' 
        ' Label104
        ' 
        Label104.AutoSize = True
        Label104.Location = New Point(138, 143)
        Label104.Margin = New Padding(2, 0, 2, 0)
        Label104.Name = "Label104"
        Label104.Size = New Size(53, 13)
        Label104.TabIndex = 377
        Label104.Text = "Level 9 %"
        ' 
        ' Label106
        ' 
        Label106.AutoSize = True
        Label106.Location = New Point(138, 193)
        Label106.Margin = New Padding(2, 0, 2, 0)
        Label106.Name = "Label106"
        Label106.Size = New Size(59, 13)
        Label106.TabIndex = 375
        Label106.Text = "Level 10 %"
        ' 
        ' Label107
        ' 
        Label107.AutoSize = True
        Label107.Location = New Point(138, 170)
        Label107.Margin = New Padding(2, 0, 2, 0)
        Label107.Name = "Label107"
        Label107.Size = New Size(67, 13)
        Label107.TabIndex = 374
        Label107.Text = "Level 10 Qty"
        ' 
        ' Label108
        ' 
        Label108.AutoSize = True
        Label108.Location = New Point(163, 216)
        Label108.Margin = New Padding(2, 0, 2, 0)
        Label108.Name = "Label108"
        Label108.Size = New Size(10, 13)
        Label108.TabIndex = 373
        Label108.Text = " "
        ' 
        ' txtSFDisc7Percent
        ' 
        txtSFDisc7Percent.Location = New Point(220, 42)
        txtSFDisc7Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc7Percent.Name = "txtSFDisc7Percent"
        txtSFDisc7Percent.Size = New Size(28, 20)
        txtSFDisc7Percent.TabIndex = 47
        ' 
        ' txtSfDisc8Qty
        ' 
        txtSfDisc8Qty.Location = New Point(220, 65)
        txtSfDisc8Qty.Margin = New Padding(2, 3, 2, 3)
        txtSfDisc8Qty.Name = "txtSfDisc8Qty"
        txtSfDisc8Qty.Size = New Size(28, 20)
        txtSfDisc8Qty.TabIndex = 48
        ' 
        ' txtSFDisc8Percent
        ' 
        txtSFDisc8Percent.Location = New Point(220, 88)
        txtSFDisc8Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc8Percent.Name = "txtSFDisc8Percent"
        txtSFDisc8Percent.Size = New Size(28, 20)
        txtSFDisc8Percent.TabIndex = 49
        ' 
        ' txtSFDisc9Qty
        ' 
        txtSFDisc9Qty.Location = New Point(220, 112)
        txtSFDisc9Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc9Qty.Name = "txtSFDisc9Qty"
        txtSFDisc9Qty.Size = New Size(28, 20)
        txtSFDisc9Qty.TabIndex = 50
        ' 
        ' txtSFDisc7Qty
        ' 
        txtSFDisc7Qty.Location = New Point(220, 15)
        txtSFDisc7Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc7Qty.Name = "txtSFDisc7Qty"
        txtSFDisc7Qty.Size = New Size(28, 20)
        txtSFDisc7Qty.TabIndex = 46
        ' 
        ' Label109
        ' 
        Label109.AutoSize = True
        Label109.Location = New Point(170, 193)
        Label109.Margin = New Padding(2, 0, 2, 0)
        Label109.Name = "Label109"
        Label109.Size = New Size(10, 13)
        Label109.TabIndex = 372
        Label109.Text = " "
        ' 
        ' Label110
        ' 
        Label110.AutoSize = True
        Label110.Location = New Point(170, 168)
        Label110.Margin = New Padding(2, 0, 2, 0)
        Label110.Name = "Label110"
        Label110.Size = New Size(10, 13)
        Label110.TabIndex = 371
        Label110.Text = " "
        ' 
        ' Label111
        ' 
        Label111.AutoSize = True
        Label111.Location = New Point(170, 145)
        Label111.Margin = New Padding(2, 0, 2, 0)
        Label111.Name = "Label111"
        Label111.Size = New Size(10, 13)
        Label111.TabIndex = 370
        Label111.Text = " "
        ' 
        ' Label112
        ' 
        Label112.AutoSize = True
        Label112.Location = New Point(138, 120)
        Label112.Margin = New Padding(2, 0, 2, 0)
        Label112.Name = "Label112"
        Label112.Size = New Size(57, 13)
        Label112.TabIndex = 369
        Label112.Text = "level 9 Qty"
        ' 
        ' Label113
        ' 
        Label113.AutoSize = True
        Label113.Location = New Point(138, 96)
        Label113.Margin = New Padding(2, 0, 2, 0)
        Label113.Name = "Label113"
        Label113.Size = New Size(53, 13)
        Label113.TabIndex = 368
        Label113.Text = "Level 8 %"
        ' 
        ' Label114
        ' 
        Label114.AutoSize = True
        Label114.Location = New Point(163, 240)
        Label114.Margin = New Padding(2, 0, 2, 0)
        Label114.Name = "Label114"
        Label114.Size = New Size(10, 13)
        Label114.TabIndex = 367
        Label114.Text = " "
        ' 
        ' Label115
        ' 
        Label115.AutoSize = True
        Label115.Location = New Point(138, 70)
        Label115.Margin = New Padding(2, 0, 2, 0)
        Label115.Name = "Label115"
        Label115.Size = New Size(61, 13)
        Label115.TabIndex = 366
        Label115.Text = "Level 8 Qty"
        ' 
        ' Label116
        ' 
        Label116.AutoSize = True
        Label116.Location = New Point(138, 18)
        Label116.Margin = New Padding(2, 0, 2, 0)
        Label116.Name = "Label116"
        Label116.Size = New Size(61, 13)
        Label116.TabIndex = 365
        Label116.Text = "Level 7 Qty"
        ' 
        ' Label82
        ' 
        Label82.AutoSize = True
        Label82.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label82.Location = New Point(6, 48)
        Label82.Margin = New Padding(2, 0, 2, 0)
        Label82.Name = "Label82"
        Label82.Size = New Size(55, 14)
        Label82.TabIndex = 354
        Label82.Text = "Level 1 %"
        ' 
        ' txtSFDisc5Percent
        ' 
        txtSFDisc5Percent.Location = New Point(97, 238)
        txtSFDisc5Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc5Percent.Name = "txtSFDisc5Percent"
        txtSFDisc5Percent.Size = New Size(28, 20)
        txtSFDisc5Percent.TabIndex = 43
        ' 
        ' txtSFDisc6Qty
        ' 
        txtSFDisc6Qty.Location = New Point(97, 260)
        txtSFDisc6Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc6Qty.Name = "txtSFDisc6Qty"
        txtSFDisc6Qty.Size = New Size(28, 20)
        txtSFDisc6Qty.TabIndex = 44
        ' 
        ' txtSFDisc6Percent
        ' 
        txtSFDisc6Percent.Location = New Point(97, 285)
        txtSFDisc6Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc6Percent.Name = "txtSFDisc6Percent"
        txtSFDisc6Percent.Size = New Size(28, 20)
        txtSFDisc6Percent.TabIndex = 45
        ' 
        ' Label83
        ' 
        Label83.AutoSize = True
        Label83.Location = New Point(6, 241)
        Label83.Margin = New Padding(2, 0, 2, 0)
        Label83.Name = "Label83"
        Label83.Size = New Size(53, 13)
        Label83.TabIndex = 193
        Label83.Text = "Level 5 %"
        ' 
        ' Label84
        ' 
        Label84.AutoSize = True
        Label84.Location = New Point(6, 292)
        Label84.Margin = New Padding(2, 0, 2, 0)
        Label84.Name = "Label84"
        Label84.Size = New Size(53, 13)
        Label84.TabIndex = 191
        Label84.Text = "Level 6 %"
        ' 
        ' Label85
        ' 
        Label85.AutoSize = True
        Label85.Location = New Point(6, 268)
        Label85.Margin = New Padding(2, 0, 2, 0)
        Label85.Name = "Label85"
        Label85.Size = New Size(61, 13)
        Label85.TabIndex = 190
        Label85.Text = "Level 6 Qty"
        ' 
        ' txtSFDisc3Percent
        ' 
        txtSFDisc3Percent.Location = New Point(97, 142)
        txtSFDisc3Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc3Percent.Name = "txtSFDisc3Percent"
        txtSFDisc3Percent.Size = New Size(28, 20)
        txtSFDisc3Percent.TabIndex = 39
        ' 
        ' txtSFDisc4Qty
        ' 
        txtSFDisc4Qty.Location = New Point(97, 165)
        txtSFDisc4Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc4Qty.Name = "txtSFDisc4Qty"
        txtSFDisc4Qty.Size = New Size(28, 20)
        txtSFDisc4Qty.TabIndex = 40
        ' 
        ' txtSFDisc4Percent
        ' 
        txtSFDisc4Percent.Location = New Point(97, 189)
        txtSFDisc4Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc4Percent.Name = "txtSFDisc4Percent"
        txtSFDisc4Percent.Size = New Size(28, 20)
        txtSFDisc4Percent.TabIndex = 41
        ' 
        ' txtSFDisc5Qty
        ' 
        txtSFDisc5Qty.Location = New Point(97, 212)
        txtSFDisc5Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc5Qty.Name = "txtSFDisc5Qty"
        txtSFDisc5Qty.Size = New Size(28, 20)
        txtSFDisc5Qty.TabIndex = 42
        ' 
        ' Label86
        ' 
        Label86.AutoSize = True
        Label86.Location = New Point(6, 146)
        Label86.Margin = New Padding(2, 0, 2, 0)
        Label86.Name = "Label86"
        Label86.Size = New Size(53, 13)
        Label86.TabIndex = 185
        Label86.Text = "Level 3 %"
        ' 
        ' Label87
        ' 
        Label87.AutoSize = True
        Label87.Location = New Point(6, 219)
        Label87.Margin = New Padding(2, 0, 2, 0)
        Label87.Name = "Label87"
        Label87.Size = New Size(61, 13)
        Label87.TabIndex = 184
        Label87.Text = "Level 5 Qty"
        ' 
        ' Label88
        ' 
        Label88.AutoSize = True
        Label88.Location = New Point(6, 196)
        Label88.Margin = New Padding(2, 0, 2, 0)
        Label88.Name = "Label88"
        Label88.Size = New Size(53, 13)
        Label88.TabIndex = 183
        Label88.Text = "Level 4 %"
        ' 
        ' Label89
        ' 
        Label89.AutoSize = True
        Label89.Location = New Point(6, 173)
        Label89.Margin = New Padding(2, 0, 2, 0)
        Label89.Name = "Label89"
        Label89.Size = New Size(61, 13)
        Label89.TabIndex = 182
        Label89.Text = "Level 4 Qty"
        ' 
        ' Label90
        ' 
        Label90.AutoSize = True
        Label90.Location = New Point(40, 219)
        Label90.Margin = New Padding(2, 0, 2, 0)
        Label90.Name = "Label90"
        Label90.Size = New Size(10, 13)
        Label90.TabIndex = 177
        Label90.Text = " "
        ' 
        ' txtSFDisc1Percent
        ' 
        txtSFDisc1Percent.Location = New Point(97, 45)
        txtSFDisc1Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc1Percent.Name = "txtSFDisc1Percent"
        txtSFDisc1Percent.Size = New Size(28, 20)
        txtSFDisc1Percent.TabIndex = 35
        ' 
        ' txtSFDisc2Qty
        ' 
        txtSFDisc2Qty.Location = New Point(97, 68)
        txtSFDisc2Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc2Qty.Name = "txtSFDisc2Qty"
        txtSFDisc2Qty.Size = New Size(28, 20)
        txtSFDisc2Qty.TabIndex = 36
        ' 
        ' txtSFDisc2Percent
        ' 
        txtSFDisc2Percent.Location = New Point(97, 91)
        txtSFDisc2Percent.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc2Percent.Name = "txtSFDisc2Percent"
        txtSFDisc2Percent.Size = New Size(28, 20)
        txtSFDisc2Percent.TabIndex = 37
        ' 
        ' txtSFDisc3Qty
        ' 
        txtSFDisc3Qty.Location = New Point(97, 115)
        txtSFDisc3Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc3Qty.Name = "txtSFDisc3Qty"
        txtSFDisc3Qty.Size = New Size(28, 20)
        txtSFDisc3Qty.TabIndex = 38
        ' 
        ' txtSFDisc1Qty
        ' 
        txtSFDisc1Qty.Location = New Point(97, 18)
        txtSFDisc1Qty.Margin = New Padding(2, 3, 2, 3)
        txtSFDisc1Qty.Name = "txtSFDisc1Qty"
        txtSFDisc1Qty.Size = New Size(28, 20)
        txtSFDisc1Qty.TabIndex = 34
        ' 
        ' Label91
        ' 
        Label91.AutoSize = True
        Label91.Location = New Point(40, 265)
        Label91.Margin = New Padding(2, 0, 2, 0)
        Label91.Name = "Label91"
        Label91.Size = New Size(10, 13)
        Label91.TabIndex = 150
        Label91.Text = " "
        ' 
        ' Label92
        ' 
        Label92.AutoSize = True
        Label92.Location = New Point(40, 315)
        Label92.Margin = New Padding(2, 0, 2, 0)
        Label92.Name = "Label92"
        Label92.Size = New Size(10, 13)
        Label92.TabIndex = 147
        Label92.Text = " "
        ' 
        ' Label93
        ' 
        Label93.AutoSize = True
        Label93.Location = New Point(40, 289)
        Label93.Margin = New Padding(2, 0, 2, 0)
        Label93.Name = "Label93"
        Label93.Size = New Size(10, 13)
        Label93.TabIndex = 146
        Label93.Text = " "
        ' 
        ' Label94
        ' 
        Label94.AutoSize = True
        Label94.Location = New Point(38, 196)
        Label94.Margin = New Padding(2, 0, 2, 0)
        Label94.Name = "Label94"
        Label94.Size = New Size(10, 13)
        Label94.TabIndex = 144
        Label94.Text = " "
        ' 
        ' Label95
        ' 
        Label95.AutoSize = True
        Label95.Location = New Point(38, 171)
        Label95.Margin = New Padding(2, 0, 2, 0)
        Label95.Name = "Label95"
        Label95.Size = New Size(10, 13)
        Label95.TabIndex = 143
        Label95.Text = " "
        ' 
        ' Label96
        ' 
        Label96.AutoSize = True
        Label96.Location = New Point(38, 148)
        Label96.Margin = New Padding(2, 0, 2, 0)
        Label96.Name = "Label96"
        Label96.Size = New Size(10, 13)
        Label96.TabIndex = 142
        Label96.Text = " "
        ' 
        ' Label97
        ' 
        Label97.AutoSize = True
        Label97.Location = New Point(6, 123)
        Label97.Margin = New Padding(2, 0, 2, 0)
        Label97.Name = "Label97"
        Label97.Size = New Size(57, 13)
        Label97.TabIndex = 141
        Label97.Text = "level 3 Qty"
        ' 
        ' Label98
        ' 
        Label98.AutoSize = True
        Label98.Location = New Point(6, 99)
        Label98.Margin = New Padding(2, 0, 2, 0)
        Label98.Name = "Label98"
        Label98.Size = New Size(53, 13)
        Label98.TabIndex = 140
        Label98.Text = "Level 2 %"
        ' 
        ' Label99
        ' 
        Label99.AutoSize = True
        Label99.Location = New Point(40, 243)
        Label99.Margin = New Padding(2, 0, 2, 0)
        Label99.Name = "Label99"
        Label99.Size = New Size(10, 13)
        Label99.TabIndex = 139
        Label99.Text = " "
        ' 
        ' Label100
        ' 
        Label100.AutoSize = True
        Label100.Location = New Point(6, 73)
        Label100.Margin = New Padding(2, 0, 2, 0)
        Label100.Name = "Label100"
        Label100.Size = New Size(61, 13)
        Label100.TabIndex = 138
        Label100.Text = "Level 2 Qty"
        ' 
        ' Label101
        ' 
        Label101.AutoSize = True
        Label101.Location = New Point(6, 21)
        Label101.Margin = New Padding(2, 0, 2, 0)
        Label101.Name = "Label101"
        Label101.Size = New Size(61, 13)
        Label101.TabIndex = 137
        Label101.Text = "Level 1 Qty"
        ' 
        ' GroupBox7
        ' 
        GroupBox7.Controls.Add(Label103)
        GroupBox7.Controls.Add(Label105)
        GroupBox7.Controls.Add(txtSFOpeningQty)
        GroupBox7.Controls.Add(Label117)
        GroupBox7.Controls.Add(Label118)
        GroupBox7.Controls.Add(Label119)
        GroupBox7.Controls.Add(Label120)
        GroupBox7.Controls.Add(Label121)
        GroupBox7.Controls.Add(Label122)
        GroupBox7.Controls.Add(Label123)
        GroupBox7.Location = New Point(219, 250)
        GroupBox7.Margin = New Padding(2, 3, 2, 3)
        GroupBox7.Name = "GroupBox7"
        GroupBox7.Padding = New Padding(2, 3, 2, 3)
        GroupBox7.Size = New Size(182, 97)
        GroupBox7.TabIndex = 146
        GroupBox7.TabStop = False
        GroupBox7.Text = "Opening Stock"
        ' 
        ' Label103
        ' 
        Label103.AutoSize = True
        Label103.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label103.Location = New Point(6, 48)
        Label103.Margin = New Padding(2, 0, 2, 0)
        Label103.Name = "Label103"
        Label103.Size = New Size(47, 14)
        Label103.TabIndex = 354
        Label103.Text = "Quantity"
        ' 
        ' Label105
        ' 
        Label105.AutoSize = True
        Label105.Location = New Point(40, 219)
        Label105.Margin = New Padding(2, 0, 2, 0)
        Label105.Name = "Label105"
        Label105.Size = New Size(10, 13)
        Label105.TabIndex = 177
        Label105.Text = " "
        ' 
        ' txtSFOpeningQty
        ' 
        txtSFOpeningQty.Location = New Point(118, 45)
        txtSFOpeningQty.Margin = New Padding(2, 3, 2, 3)
        txtSFOpeningQty.Name = "txtSFOpeningQty"
        txtSFOpeningQty.Size = New Size(28, 20)
        txtSFOpeningQty.TabIndex = 20
        ' 
        ' Label117
        ' 
        Label117.AutoSize = True
        Label117.Location = New Point(40, 265)
        Label117.Margin = New Padding(2, 0, 2, 0)
        Label117.Name = "Label117"
        Label117.Size = New Size(10, 13)
        Label117.TabIndex = 150
        Label117.Text = " "
        ' 
        ' Label118
        ' 
        Label118.AutoSize = True
        Label118.Location = New Point(40, 315)
        Label118.Margin = New Padding(2, 0, 2, 0)
        Label118.Name = "Label118"
        Label118.Size = New Size(10, 13)
        Label118.TabIndex = 147
        Label118.Text = " "
        ' 
        ' Label119
        ' 
        Label119.AutoSize = True
        Label119.Location = New Point(40, 289)
        Label119.Margin = New Padding(2, 0, 2, 0)
        Label119.Name = "Label119"
        Label119.Size = New Size(10, 13)
        Label119.TabIndex = 146
        Label119.Text = " "
        ' 
        ' Label120
        ' 
        Label120.AutoSize = True
        Label120.Location = New Point(38, 196)
        Label120.Margin = New Padding(2, 0, 2, 0)
        Label120.Name = "Label120"
        Label120.Size = New Size(10, 13)
        Label120.TabIndex = 144
        Label120.Text = " "
        ' 
        ' Label121
        ' 
        Label121.AutoSize = True
        Label121.Location = New Point(38, 171)
        Label121.Margin = New Padding(2, 0, 2, 0)
        Label121.Name = "Label121"
        Label121.Size = New Size(10, 13)
        Label121.TabIndex = 143
        Label121.Text = " "
        ' 
        ' Label122
        ' 
        Label122.AutoSize = True
        Label122.Location = New Point(38, 148)
        Label122.Margin = New Padding(2, 0, 2, 0)
        Label122.Name = "Label122"
        Label122.Size = New Size(10, 13)
        Label122.TabIndex = 142
        Label122.Text = " "
        ' 
        ' Label123
        ' 
        Label123.AutoSize = True
        Label123.Location = New Point(40, 243)
        Label123.Margin = New Padding(2, 0, 2, 0)
        Label123.Name = "Label123"
        Label123.Size = New Size(10, 13)
        Label123.TabIndex = 139
        Label123.Text = " "
        ' 
        ' frmStockStructure
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1121, 489)
        Controls.Add(GroupBox7)
        Controls.Add(GroupBox6)
        Controls.Add(GroupBox5)
        Controls.Add(GroupBox4)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Controls.Add(GrpSupplierGeneral)
        Controls.Add(GrpFileDtls)
        Controls.Add(PnlCommandBoxes)
        Name = "frmStockStructure"
        Text = "Stock Record Import Structure"
        GrpFileDtls.ResumeLayout(False)
        GrpFileDtls.PerformLayout()
        PnlCommandBoxes.ResumeLayout(False)
        GrpSupplierGeneral.ResumeLayout(False)
        GrpSupplierGeneral.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        GroupBox6.ResumeLayout(False)
        GroupBox6.PerformLayout()
        GroupBox7.ResumeLayout(False)
        GroupBox7.PerformLayout()
        ResumeLayout(False)
    End Sub


End Class
