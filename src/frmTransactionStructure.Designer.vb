<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransactionStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransactionStructure))
        Me.GrpTransactionDetails = New System.Windows.Forms.GroupBox()
        Me.TxtTFTransactionType = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTFTransactionReference = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtTFCostCodeReference = New System.Windows.Forms.TextBox()
        Me.TxtTFExchangeRate = New System.Windows.Forms.TextBox()
        Me.TxtTFExtraReference = New System.Windows.Forms.TextBox()
        Me.TxtTFProjectReference = New System.Windows.Forms.TextBox()
        Me.TxtTFNominalCode = New System.Windows.Forms.TextBox()
        Me.TxtTFDepartment = New System.Windows.Forms.TextBox()
        Me.TxtTFDate = New System.Windows.Forms.TextBox()
        Me.TxtTFDetails = New System.Windows.Forms.TextBox()
        Me.TxtTFNetAmount = New System.Windows.Forms.TextBox()
        Me.TxtTFTaxCode = New System.Windows.Forms.TextBox()
        Me.TxtTFTaxAmount = New System.Windows.Forms.TextBox()
        Me.TxtTFAccountREf = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrpFileDtls = New System.Windows.Forms.GroupBox()
        Me.BtnBrowseForFile = New System.Windows.Forms.Button()
        Me.TxtDefaultLocation = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtNoOfHeadingLines = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnRestoreFromFile = New System.Windows.Forms.Button()
        Me.BtnStoreToFile = New System.Windows.Forms.Button()
        Me.BtnTFCancel = New System.Windows.Forms.Button()
        Me.BtnTFSave = New System.Windows.Forms.Button()
        Me.GrpAllocationDetails = New System.Windows.Forms.GroupBox()
        Me.TxtBankAccount = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtTFInvoiceReference = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtTFTransactionNo = New System.Windows.Forms.TextBox()
        Me.txtTFInvoiceDate = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ChkDuplicates = New System.Windows.Forms.CheckBox()
        Me.ComboBoxAccountRefMapsTo = New System.Windows.Forms.ComboBox()
        Me.lblAccountRefMapsTo = New System.Windows.Forms.Label()
        Me.GrpTransactionDetails.SuspendLayout()
        Me.GrpFileDtls.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GrpAllocationDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpTransactionDetails
        '
        Me.GrpTransactionDetails.BackColor = System.Drawing.Color.White
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFTransactionType)
        Me.GrpTransactionDetails.Controls.Add(Me.Label9)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFTransactionReference)
        Me.GrpTransactionDetails.Controls.Add(Me.Label3)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFCostCodeReference)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFExchangeRate)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFExtraReference)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFProjectReference)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFNominalCode)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFDepartment)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFDate)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFDetails)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFNetAmount)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFTaxCode)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFTaxAmount)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtTFAccountREf)
        Me.GrpTransactionDetails.Controls.Add(Me.Label27)
        Me.GrpTransactionDetails.Controls.Add(Me.Label18)
        Me.GrpTransactionDetails.Controls.Add(Me.Label13)
        Me.GrpTransactionDetails.Controls.Add(Me.Label11)
        Me.GrpTransactionDetails.Controls.Add(Me.Label10)
        Me.GrpTransactionDetails.Controls.Add(Me.Label8)
        Me.GrpTransactionDetails.Controls.Add(Me.Label7)
        Me.GrpTransactionDetails.Controls.Add(Me.Label6)
        Me.GrpTransactionDetails.Controls.Add(Me.Label5)
        Me.GrpTransactionDetails.Controls.Add(Me.Label4)
        Me.GrpTransactionDetails.Controls.Add(Me.Label2)
        Me.GrpTransactionDetails.Controls.Add(Me.Label1)
        Me.GrpTransactionDetails.Location = New System.Drawing.Point(5, -1)
        Me.GrpTransactionDetails.Name = "GrpTransactionDetails"
        Me.GrpTransactionDetails.Size = New System.Drawing.Size(406, 331)
        Me.GrpTransactionDetails.TabIndex = 130
        Me.GrpTransactionDetails.TabStop = False
        Me.GrpTransactionDetails.Text = "Transaction Details"

        '
        'TxtTFTransactionType
        '
        Me.TxtTFTransactionType.Location = New System.Drawing.Point(182, 22)
        Me.TxtTFTransactionType.Name = "TxtTFTransactionType"
        Me.TxtTFTransactionType.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFTransactionType.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 14)
        Me.Label9.TabIndex = 160
        Me.Label9.Text = "Transaction Type"
        '
        'TxtTFTransactionReference
        '
        Me.TxtTFTransactionReference.Location = New System.Drawing.Point(182, 116)
        Me.TxtTFTransactionReference.Name = "TxtTFTransactionReference"
        Me.TxtTFTransactionReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFTransactionReference.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 14)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "Transaction Reference"
        '
        'TxtTFCostCodeReference
        '
        Me.TxtTFCostCodeReference.Location = New System.Drawing.Point(364, 93)
        Me.TxtTFCostCodeReference.Name = "TxtTFCostCodeReference"
        Me.TxtTFCostCodeReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFCostCodeReference.TabIndex = 14
        '
        'TxtTFExchangeRate
        '
        Me.TxtTFExchangeRate.Location = New System.Drawing.Point(364, 22)
        Me.TxtTFExchangeRate.Name = "TxtTFExchangeRate"
        Me.TxtTFExchangeRate.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFExchangeRate.TabIndex = 11
        '
        'TxtTFExtraReference
        '
        Me.TxtTFExtraReference.Location = New System.Drawing.Point(364, 45)
        Me.TxtTFExtraReference.Name = "TxtTFExtraReference"
        Me.TxtTFExtraReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFExtraReference.TabIndex = 12
        '
        'TxtTFProjectReference
        '
        Me.TxtTFProjectReference.Location = New System.Drawing.Point(364, 69)
        Me.TxtTFProjectReference.Name = "TxtTFProjectReference"
        Me.TxtTFProjectReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFProjectReference.TabIndex = 13
        '
        'TxtTFNominalCode
        '
        Me.TxtTFNominalCode.Location = New System.Drawing.Point(182, 69)
        Me.TxtTFNominalCode.Name = "TxtTFNominalCode"
        Me.TxtTFNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFNominalCode.TabIndex = 3
        '
        'TxtTFDepartment
        '
        Me.TxtTFDepartment.Location = New System.Drawing.Point(182, 93)
        Me.TxtTFDepartment.Name = "TxtTFDepartment"
        Me.TxtTFDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFDepartment.TabIndex = 4
        '
        'TxtTFDate
        '
        Me.TxtTFDate.Location = New System.Drawing.Point(182, 140)
        Me.TxtTFDate.Name = "TxtTFDate"
        Me.TxtTFDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFDate.TabIndex = 6
        '
        'TxtTFDetails
        '
        Me.TxtTFDetails.Location = New System.Drawing.Point(182, 164)
        Me.TxtTFDetails.Name = "TxtTFDetails"
        Me.TxtTFDetails.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFDetails.TabIndex = 7
        '
        'TxtTFNetAmount
        '
        Me.TxtTFNetAmount.Location = New System.Drawing.Point(182, 187)
        Me.TxtTFNetAmount.Name = "TxtTFNetAmount"
        Me.TxtTFNetAmount.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFNetAmount.TabIndex = 8
        '
        'TxtTFTaxCode
        '
        Me.TxtTFTaxCode.Location = New System.Drawing.Point(182, 211)
        Me.TxtTFTaxCode.Name = "TxtTFTaxCode"
        Me.TxtTFTaxCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFTaxCode.TabIndex = 9
        '
        'TxtTFTaxAmount
        '
        Me.TxtTFTaxAmount.Location = New System.Drawing.Point(182, 235)
        Me.TxtTFTaxAmount.Name = "TxtTFTaxAmount"
        Me.TxtTFTaxAmount.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFTaxAmount.TabIndex = 10
        '
        'TxtTFAccountREf
        '
        Me.TxtTFAccountREf.Location = New System.Drawing.Point(182, 45)
        Me.TxtTFAccountREf.Name = "TxtTFAccountREf"
        Me.TxtTFAccountREf.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFAccountREf.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(233, 96)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(111, 14)
        Me.Label27.TabIndex = 154
        Me.Label27.Text = "Cost Code Reference"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(39, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Nominal Code"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(233, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 14)
        Me.Label13.TabIndex = 148
        Me.Label13.Text = "Project Reference"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(233, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 14)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Extra Reference"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(233, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Exchange Rate"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(39, 238)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Tax Amount"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(39, 214)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Tax Code"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Net Amount"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Details"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Transaction Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Department"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Account Ref"
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(6, 336)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 37)
        Me.GrpFileDtls.TabIndex = 132
        Me.GrpFileDtls.TabStop = False
        '
        'BtnBrowseForFile
        '
        Me.BtnBrowseForFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBrowseForFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBrowseForFile.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowseForFile.Location = New System.Drawing.Point(956, 8)
        Me.BtnBrowseForFile.Name = "BtnBrowseForFile"
        Me.BtnBrowseForFile.Size = New System.Drawing.Size(56, 25)
        Me.BtnBrowseForFile.TabIndex = 120
        Me.BtnBrowseForFile.Text = "Browse"
        Me.BtnBrowseForFile.UseVisualStyleBackColor = False
        '
        'TxtDefaultLocation
        '
        Me.TxtDefaultLocation.Location = New System.Drawing.Point(503, 10)
        Me.TxtDefaultLocation.Name = "TxtDefaultLocation"
        Me.TxtDefaultLocation.Size = New System.Drawing.Size(447, 20)
        Me.TxtDefaultLocation.TabIndex = 49
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(381, 12)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(85, 14)
        Me.Label41.TabIndex = 119
        Me.Label41.Text = "Default Location"
        '
        'TxtNoOfHeadingLines
        '
        Me.TxtNoOfHeadingLines.Location = New System.Drawing.Point(140, 10)
        Me.TxtNoOfHeadingLines.Name = "TxtNoOfHeadingLines"
        Me.TxtNoOfHeadingLines.Size = New System.Drawing.Size(28, 20)
        Me.TxtNoOfHeadingLines.TabIndex = 48
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 12)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(106, 14)
        Me.Label40.TabIndex = 117
        Me.Label40.Text = "No Of Heading Lines"
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnRestoreFromFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnStoreToFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnTFCancel)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnTFSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(6, 383)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1046, 32)
        Me.PnlCommandBoxes.TabIndex = 131
        '
        'BtnRestoreFromFile
        '
        Me.BtnRestoreFromFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnRestoreFromFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRestoreFromFile.Location = New System.Drawing.Point(626, 4)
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
        Me.BtnStoreToFile.Name = "BtnStoreToFile"
        Me.BtnStoreToFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnStoreToFile.TabIndex = 2
        Me.BtnStoreToFile.Text = "Store To File"
        Me.BtnStoreToFile.UseVisualStyleBackColor = False
        '
        'BtnTFCancel
        '
        Me.BtnTFCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnTFCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnTFCancel.Location = New System.Drawing.Point(939, 3)
        Me.BtnTFCancel.Name = "BtnTFCancel"
        Me.BtnTFCancel.Size = New System.Drawing.Size(104, 25)
        Me.BtnTFCancel.TabIndex = 1
        Me.BtnTFCancel.Text = "&Cancel"
        Me.BtnTFCancel.UseVisualStyleBackColor = False
        '
        'BtnTFSave
        '
        Me.BtnTFSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnTFSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnTFSave.Location = New System.Drawing.Point(3, 3)
        Me.BtnTFSave.Name = "BtnTFSave"
        Me.BtnTFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnTFSave.TabIndex = 0
        Me.BtnTFSave.Text = "&Save"
        Me.BtnTFSave.UseVisualStyleBackColor = False
        '
        'GrpAllocationDetails
        '
        Me.GrpAllocationDetails.BackColor = System.Drawing.Color.White
        Me.GrpAllocationDetails.Controls.Add(Me.TxtBankAccount)
        Me.GrpAllocationDetails.Controls.Add(Me.Label14)
        Me.GrpAllocationDetails.Controls.Add(Me.TxtTFInvoiceReference)
        Me.GrpAllocationDetails.Controls.Add(Me.Label12)
        Me.GrpAllocationDetails.Controls.Add(Me.TxtTFTransactionNo)
        Me.GrpAllocationDetails.Controls.Add(Me.txtTFInvoiceDate)
        Me.GrpAllocationDetails.Controls.Add(Me.Label16)
        Me.GrpAllocationDetails.Controls.Add(Me.Label28)
        Me.GrpAllocationDetails.Location = New System.Drawing.Point(417, -1)
        Me.GrpAllocationDetails.Name = "GrpAllocationDetails"
        Me.GrpAllocationDetails.Size = New System.Drawing.Size(406, 331)
        Me.GrpAllocationDetails.TabIndex = 133
        Me.GrpAllocationDetails.TabStop = False
        Me.GrpAllocationDetails.Text = "Allocation Details"
        '
        'TxtBankAccount
        '
        Me.TxtBankAccount.Location = New System.Drawing.Point(182, 93)
        Me.TxtBankAccount.Name = "TxtBankAccount"
        Me.TxtBankAccount.Size = New System.Drawing.Size(51, 20)
        Me.TxtBankAccount.TabIndex = 18
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(39, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 14)
        Me.Label14.TabIndex = 162
        Me.Label14.Text = "Bank Account "
        '
        'TxtTFInvoiceReference
        '
        Me.TxtTFInvoiceReference.Location = New System.Drawing.Point(182, 22)
        Me.TxtTFInvoiceReference.Name = "TxtTFInvoiceReference"
        Me.TxtTFInvoiceReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFInvoiceReference.TabIndex = 15
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(39, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 14)
        Me.Label12.TabIndex = 160
        Me.Label12.Text = "Invoice Reference"
        '
        'TxtTFTransactionNo
        '
        Me.TxtTFTransactionNo.Location = New System.Drawing.Point(182, 69)
        Me.TxtTFTransactionNo.Name = "TxtTFTransactionNo"
        Me.TxtTFTransactionNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtTFTransactionNo.TabIndex = 17
        '
        'txtTFInvoiceDate
        '
        Me.txtTFInvoiceDate.Location = New System.Drawing.Point(182, 45)
        Me.txtTFInvoiceDate.Name = "txtTFInvoiceDate"
        Me.txtTFInvoiceDate.Size = New System.Drawing.Size(28, 20)
        Me.txtTFInvoiceDate.TabIndex = 16
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(39, 73)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 14)
        Me.Label16.TabIndex = 149
        Me.Label16.Text = "Transaction No"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(39, 51)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(66, 14)
        Me.Label28.TabIndex = 137
        Me.Label28.Text = "Invoice Date"
        '
        'ChkDuplicates
        '
        Me.ChkDuplicates.AutoSize = True
        Me.ChkDuplicates.Location = New System.Drawing.Point(840, 13)
        Me.ChkDuplicates.Name = "ChkDuplicates"
        Me.ChkDuplicates.Size = New System.Drawing.Size(126, 18)
        Me.ChkDuplicates.TabIndex = 134
        Me.ChkDuplicates.Text = "Check for Duplicates"
        Me.ChkDuplicates.UseVisualStyleBackColor = True
        '
        'ComboBoxAccountRefMapsTo
        '
        Me.ComboBoxAccountRefMapsTo.FormattingEnabled = True
        Me.ComboBoxAccountRefMapsTo.Items.AddRange(New Object() {"Analysis1", "Analysis2", "Analysis3", "Website"})
        Me.ComboBoxAccountRefMapsTo.Location = New System.Drawing.Point(952, 50)
        Me.ComboBoxAccountRefMapsTo.Name = "ComboBoxAccountRefMapsTo"
        Me.ComboBoxAccountRefMapsTo.Size = New System.Drawing.Size(81, 22)
        Me.ComboBoxAccountRefMapsTo.TabIndex = 135
        '
        'lblAccountRefMapsTo
        '
        Me.lblAccountRefMapsTo.AutoSize = True
        Me.lblAccountRefMapsTo.Location = New System.Drawing.Point(837, 53)
        Me.lblAccountRefMapsTo.Name = "lblAccountRefMapsTo"
        Me.lblAccountRefMapsTo.Size = New System.Drawing.Size(109, 14)
        Me.lblAccountRefMapsTo.TabIndex = 138
        Me.lblAccountRefMapsTo.Text = "Account Ref maps to"
        '
        'frmTransactionStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1052, 423)
        Me.Controls.Add(Me.lblAccountRefMapsTo)
        Me.Controls.Add(Me.ComboBoxAccountRefMapsTo)
        Me.Controls.Add(Me.ChkDuplicates)
        Me.Controls.Add(Me.GrpAllocationDetails)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.GrpTransactionDetails)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransactionStructure"
        Me.Text = "Audit Transaction Structure"
        Me.GrpTransactionDetails.ResumeLayout(False)
        Me.GrpTransactionDetails.PerformLayout()
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GrpAllocationDetails.ResumeLayout(False)
        Me.GrpAllocationDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrpTransactionDetails As System.Windows.Forms.GroupBox
    Friend WithEvents TxtTFCostCodeReference As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFExchangeRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFExtraReference As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFProjectReference As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFNominalCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFDepartment As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFDetails As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFNetAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFTaxCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtTFTaxAmount As System.Windows.Forms.TextBox
    Public WithEvents TxtTFAccountREf As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GrpFileDtls As System.Windows.Forms.GroupBox
    Friend WithEvents BtnBrowseForFile As System.Windows.Forms.Button
    Friend WithEvents TxtDefaultLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtNoOfHeadingLines As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents PnlCommandBoxes As System.Windows.Forms.Panel
    Friend WithEvents BtnRestoreFromFile As System.Windows.Forms.Button
    Friend WithEvents BtnStoreToFile As System.Windows.Forms.Button
    Friend WithEvents BtnTFCancel As System.Windows.Forms.Button
    Friend WithEvents BtnTFSave As System.Windows.Forms.Button
    Friend WithEvents TxtTFTransactionReference As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TxtTFTransactionType As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GrpAllocationDetails As System.Windows.Forms.GroupBox
    Public WithEvents TxtTFInvoiceReference As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtTFTransactionNo As System.Windows.Forms.TextBox
    Public WithEvents txtTFInvoiceDate As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtBankAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ChkDuplicates As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxAccountRefMapsTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblAccountRefMapsTo As System.Windows.Forms.Label
End Class
