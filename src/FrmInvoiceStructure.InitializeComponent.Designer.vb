Partial Class FrmInvoiceStructure
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInvoiceStructure))
        Me.GrpFooterAndPayment = New System.Windows.Forms.GroupBox()
        Me.TxtIFPaymentAmount = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtIFPaymentType = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtIFPaymentReference = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TxtIFGlobalDepartment = New System.Windows.Forms.TextBox()
        Me.TxtIFPaymentBankAccount = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TxtIFCarriageNominalCode = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TxtIFCarriageDepartment = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TxtIFCourier = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TxtIFSettlementDays = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TxtIFConsignmentNo = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtIFGlobalTaxCode = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtIFGlobalDetails = New System.Windows.Forms.TextBox()
        Me.TxtIFCarriageVATValue = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtIFCarriageNet = New System.Windows.Forms.TextBox()
        Me.TxtIFCarriageVATCode = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtIFSettlementDiscPercentage = New System.Windows.Forms.TextBox()
        Me.TxtIFGlobalNLCode = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GrpLineDetails = New System.Windows.Forms.GroupBox()
        Me.TxtIFGrouping5 = New System.Windows.Forms.TextBox()
        Me.TxtIFGrouping1 = New System.Windows.Forms.TextBox()
        Me.TxtIFGrouping2 = New System.Windows.Forms.TextBox()
        Me.TxtIFGrouping3 = New System.Windows.Forms.TextBox()
        Me.TxtIFGrouping4 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TxtIFLineDetails = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtIFLineVATCode = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtIFLineComment1 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtIFLineProject = New System.Windows.Forms.TextBox()
        Me.TxtIFLineVATValue = New System.Windows.Forms.TextBox()
        Me.TxtIFLineNominalCode = New System.Windows.Forms.TextBox()
        Me.TxtIFLineDepartment = New System.Windows.Forms.TextBox()
        Me.TxtIFLineJobRefLineInfo = New System.Windows.Forms.TextBox()
        Me.TxtIFLineDescription = New System.Windows.Forms.TextBox()
        Me.TxtIFLineComment2 = New System.Windows.Forms.TextBox()
        Me.TxtIFLineOrderReference = New System.Windows.Forms.TextBox()
        Me.TxtIFLineUnits = New System.Windows.Forms.TextBox()
        Me.TxtIFLineQuantity = New System.Windows.Forms.TextBox()
        Me.TxtIFLineUnitPrice = New System.Windows.Forms.TextBox()
        Me.TxtIFLineDiscountValue = New System.Windows.Forms.TextBox()
        Me.TxtIFLineDiscountPercentage = New System.Windows.Forms.TextBox()
        Me.TxtIFLineProductCode = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GrpHeaderAndOrderDetails = New System.Windows.Forms.GroupBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TxtIFInvoiceNumber = New System.Windows.Forms.TextBox()
        Me.TxtIFOrderNumber = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtIFNotes3 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtIFDUNSNumber = New System.Windows.Forms.TextBox()
        Me.TxtIFNotes1 = New System.Windows.Forms.TextBox()
        Me.TxtIFNotes2 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtIFCustomerContact = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtIFCustomerTelephoneNo = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtIFCustomerOrderNo = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress5 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtIFDeliveryAddress5 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtIFDeliveryAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress4 = New System.Windows.Forms.TextBox()
        Me.TxtIFFormat = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress6 = New System.Windows.Forms.TextBox()
        Me.TxtIFDate = New System.Windows.Forms.TextBox()
        Me.TxtIFAccountReference = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress6 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress4 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceOrCredit = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.ChkBoxDescription = New System.Windows.Forms.CheckBox()
        Me.TxtIFAnalysis1 = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TxtIFAnalysis2 = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TxtIFAnalysis3 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.GrpFooterAndPayment.SuspendLayout()
        Me.GrpLineDetails.SuspendLayout()
        Me.GrpHeaderAndOrderDetails.SuspendLayout()
        Me.GrpFileDtls.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpFooterAndPayment
        '
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFAnalysis3)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label69)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFAnalysis2)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label68)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFAnalysis1)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label67)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFPaymentAmount)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label42)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFPaymentType)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label43)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFPaymentReference)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label59)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label60)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFGlobalDepartment)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFPaymentBankAccount)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label61)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageNominalCode)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label57)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageDepartment)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label56)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCourier)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label55)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFSettlementDays)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label54)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFConsignmentNo)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label53)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFGlobalTaxCode)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label35)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFGlobalDetails)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageVATValue)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label62)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label32)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label28)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageNet)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageVATCode)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label31)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFSettlementDiscPercentage)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFGlobalNLCode)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label37)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label27)
        Me.GrpFooterAndPayment.Location = New System.Drawing.Point(341, 14)
        Me.GrpFooterAndPayment.Name = "GrpFooterAndPayment"
        Me.GrpFooterAndPayment.Size = New System.Drawing.Size(321, 344)
        Me.GrpFooterAndPayment.TabIndex = 132
        Me.GrpFooterAndPayment.TabStop = False
        Me.GrpFooterAndPayment.Text = "Footer and Payment Details"
        '
        'TxtIFPaymentAmount
        '
        Me.TxtIFPaymentAmount.Location = New System.Drawing.Point(284, 90)
        Me.TxtIFPaymentAmount.Name = "TxtIFPaymentAmount"
        Me.TxtIFPaymentAmount.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFPaymentAmount.TabIndex = 41
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(176, 94)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(87, 14)
        Me.Label42.TabIndex = 217
        Me.Label42.Text = "Payment Amount"
        '
        'TxtIFPaymentType
        '
        Me.TxtIFPaymentType.Location = New System.Drawing.Point(284, 115)
        Me.TxtIFPaymentType.Name = "TxtIFPaymentType"
        Me.TxtIFPaymentType.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFPaymentType.TabIndex = 42
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(176, 118)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(74, 14)
        Me.Label43.TabIndex = 216
        Me.Label43.Text = "Payment Type"
        '
        'TxtIFPaymentReference
        '
        Me.TxtIFPaymentReference.Location = New System.Drawing.Point(284, 41)
        Me.TxtIFPaymentReference.Name = "TxtIFPaymentReference"
        Me.TxtIFPaymentReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFPaymentReference.TabIndex = 39
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(176, 44)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(102, 14)
        Me.Label59.TabIndex = 211
        Me.Label59.Text = "Payment Reference"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(176, 19)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(95, 14)
        Me.Label60.TabIndex = 209
        Me.Label60.Text = "Global Department"
        '
        'TxtIFGlobalDepartment
        '
        Me.TxtIFGlobalDepartment.Location = New System.Drawing.Point(284, 16)
        Me.TxtIFGlobalDepartment.Name = "TxtIFGlobalDepartment"
        Me.TxtIFGlobalDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGlobalDepartment.TabIndex = 38
        '
        'TxtIFPaymentBankAccount
        '
        Me.TxtIFPaymentBankAccount.Location = New System.Drawing.Point(284, 66)
        Me.TxtIFPaymentBankAccount.Name = "TxtIFPaymentBankAccount"
        Me.TxtIFPaymentBankAccount.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFPaymentBankAccount.TabIndex = 40
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(176, 69)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(97, 14)
        Me.Label61.TabIndex = 210
        Me.Label61.Text = "Payment Bank Acc"
        '
        'TxtIFCarriageNominalCode
        '
        Me.TxtIFCarriageNominalCode.Location = New System.Drawing.Point(135, 94)
        Me.TxtIFCarriageNominalCode.Name = "TxtIFCarriageNominalCode"
        Me.TxtIFCarriageNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageNominalCode.TabIndex = 29
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(14, 97)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(116, 14)
        Me.Label57.TabIndex = 193
        Me.Label57.Text = "Carriage Nominal Code"
        '
        'TxtIFCarriageDepartment
        '
        Me.TxtIFCarriageDepartment.Location = New System.Drawing.Point(135, 118)
        Me.TxtIFCarriageDepartment.Name = "TxtIFCarriageDepartment"
        Me.TxtIFCarriageDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageDepartment.TabIndex = 30
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(14, 122)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(106, 14)
        Me.Label56.TabIndex = 191
        Me.Label56.Text = "Carriage Department"
        '
        'TxtIFCourier
        '
        Me.TxtIFCourier.Location = New System.Drawing.Point(135, 143)
        Me.TxtIFCourier.Name = "TxtIFCourier"
        Me.TxtIFCourier.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCourier.TabIndex = 31
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(14, 146)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(42, 14)
        Me.Label55.TabIndex = 189
        Me.Label55.Text = "Courier"
        '
        'TxtIFSettlementDays
        '
        Me.TxtIFSettlementDays.Location = New System.Drawing.Point(135, 193)
        Me.TxtIFSettlementDays.Name = "TxtIFSettlementDays"
        Me.TxtIFSettlementDays.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFSettlementDays.TabIndex = 33
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(14, 196)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(85, 14)
        Me.Label54.TabIndex = 187
        Me.Label54.Text = "Settlement Days"
        '
        'TxtIFConsignmentNo
        '
        Me.TxtIFConsignmentNo.Location = New System.Drawing.Point(135, 168)
        Me.TxtIFConsignmentNo.Name = "TxtIFConsignmentNo"
        Me.TxtIFConsignmentNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFConsignmentNo.TabIndex = 32
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(14, 171)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(85, 14)
        Me.Label53.TabIndex = 185
        Me.Label53.Text = "Consignment No"
        '
        'TxtIFGlobalTaxCode
        '
        Me.TxtIFGlobalTaxCode.Location = New System.Drawing.Point(135, 267)
        Me.TxtIFGlobalTaxCode.Name = "TxtIFGlobalTaxCode"
        Me.TxtIFGlobalTaxCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGlobalTaxCode.TabIndex = 36
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(14, 270)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(85, 14)
        Me.Label35.TabIndex = 183
        Me.Label35.Text = "Global Tax Code"
        '
        'TxtIFGlobalDetails
        '
        Me.TxtIFGlobalDetails.Location = New System.Drawing.Point(135, 292)
        Me.TxtIFGlobalDetails.Name = "TxtIFGlobalDetails"
        Me.TxtIFGlobalDetails.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGlobalDetails.TabIndex = 37
        '
        'TxtIFCarriageVATValue
        '
        Me.TxtIFCarriageVATValue.Location = New System.Drawing.Point(135, 44)
        Me.TxtIFCarriageVATValue.Name = "TxtIFCarriageVATValue"
        Me.TxtIFCarriageVATValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageVATValue.TabIndex = 27
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(14, 295)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(72, 14)
        Me.Label62.TabIndex = 152
        Me.Label62.Text = "Global Details"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(14, 47)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(100, 14)
        Me.Label32.TabIndex = 181
        Me.Label32.Text = "Carriage VAT value"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(14, 23)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(67, 14)
        Me.Label28.TabIndex = 173
        Me.Label28.Text = "Carriage Net"
        '
        'TxtIFCarriageNet
        '
        Me.TxtIFCarriageNet.Location = New System.Drawing.Point(135, 19)
        Me.TxtIFCarriageNet.Name = "TxtIFCarriageNet"
        Me.TxtIFCarriageNet.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageNet.TabIndex = 26
        '
        'TxtIFCarriageVATCode
        '
        Me.TxtIFCarriageVATCode.Location = New System.Drawing.Point(135, 69)
        Me.TxtIFCarriageVATCode.Name = "TxtIFCarriageVATCode"
        Me.TxtIFCarriageVATCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageVATCode.TabIndex = 28
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(99, 14)
        Me.Label31.TabIndex = 179
        Me.Label31.Text = "Carriage VAT Code"
        '
        'TxtIFSettlementDiscPercentage
        '
        Me.TxtIFSettlementDiscPercentage.Location = New System.Drawing.Point(135, 218)
        Me.TxtIFSettlementDiscPercentage.Name = "TxtIFSettlementDiscPercentage"
        Me.TxtIFSettlementDiscPercentage.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFSettlementDiscPercentage.TabIndex = 34
        '
        'TxtIFGlobalNLCode
        '
        Me.TxtIFGlobalNLCode.Location = New System.Drawing.Point(135, 242)
        Me.TxtIFGlobalNLCode.Name = "TxtIFGlobalNLCode"
        Me.TxtIFGlobalNLCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGlobalNLCode.TabIndex = 35
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(14, 221)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(94, 14)
        Me.Label37.TabIndex = 151
        Me.Label37.Text = "Settlement Disc %"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(14, 246)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(105, 14)
        Me.Label27.TabIndex = 154
        Me.Label27.Text = "Global Nominal Code"
        '
        'GrpLineDetails
        '
        Me.GrpLineDetails.Controls.Add(Me.TxtIFGrouping5)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFGrouping1)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFGrouping2)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFGrouping3)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFGrouping4)
        Me.GrpLineDetails.Controls.Add(Me.Label50)
        Me.GrpLineDetails.Controls.Add(Me.Label58)
        Me.GrpLineDetails.Controls.Add(Me.Label63)
        Me.GrpLineDetails.Controls.Add(Me.Label64)
        Me.GrpLineDetails.Controls.Add(Me.Label65)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineDetails)
        Me.GrpLineDetails.Controls.Add(Me.Label48)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineVATCode)
        Me.GrpLineDetails.Controls.Add(Me.Label44)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineComment1)
        Me.GrpLineDetails.Controls.Add(Me.Label34)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineProject)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineVATValue)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineNominalCode)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineDepartment)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineJobRefLineInfo)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineDescription)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineComment2)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineOrderReference)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineUnits)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineQuantity)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineUnitPrice)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineDiscountValue)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineDiscountPercentage)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineProductCode)
        Me.GrpLineDetails.Controls.Add(Me.Label39)
        Me.GrpLineDetails.Controls.Add(Me.Label12)
        Me.GrpLineDetails.Controls.Add(Me.Label14)
        Me.GrpLineDetails.Controls.Add(Me.Label15)
        Me.GrpLineDetails.Controls.Add(Me.Label16)
        Me.GrpLineDetails.Controls.Add(Me.Label17)
        Me.GrpLineDetails.Controls.Add(Me.Label19)
        Me.GrpLineDetails.Controls.Add(Me.Label20)
        Me.GrpLineDetails.Controls.Add(Me.Label21)
        Me.GrpLineDetails.Controls.Add(Me.Label22)
        Me.GrpLineDetails.Controls.Add(Me.Label23)
        Me.GrpLineDetails.Controls.Add(Me.Label24)
        Me.GrpLineDetails.Controls.Add(Me.Label25)
        Me.GrpLineDetails.Controls.Add(Me.Label26)
        Me.GrpLineDetails.Location = New System.Drawing.Point(675, 16)
        Me.GrpLineDetails.Name = "GrpLineDetails"
        Me.GrpLineDetails.Size = New System.Drawing.Size(373, 307)
        Me.GrpLineDetails.TabIndex = 133
        Me.GrpLineDetails.TabStop = False
        Me.GrpLineDetails.Text = "Line Details and Invoice Grouping"
        '
        'TxtIFGrouping5
        '
        Me.TxtIFGrouping5.Location = New System.Drawing.Point(322, 276)
        Me.TxtIFGrouping5.Name = "TxtIFGrouping5"
        Me.TxtIFGrouping5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping5.TabIndex = 67
        '
        'TxtIFGrouping1
        '
        Me.TxtIFGrouping1.Location = New System.Drawing.Point(322, 181)
        Me.TxtIFGrouping1.Name = "TxtIFGrouping1"
        Me.TxtIFGrouping1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping1.TabIndex = 63
        '
        'TxtIFGrouping2
        '
        Me.TxtIFGrouping2.Location = New System.Drawing.Point(322, 205)
        Me.TxtIFGrouping2.Name = "TxtIFGrouping2"
        Me.TxtIFGrouping2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping2.TabIndex = 64
        '
        'TxtIFGrouping3
        '
        Me.TxtIFGrouping3.Location = New System.Drawing.Point(322, 228)
        Me.TxtIFGrouping3.Name = "TxtIFGrouping3"
        Me.TxtIFGrouping3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping3.TabIndex = 65
        '
        'TxtIFGrouping4
        '
        Me.TxtIFGrouping4.Location = New System.Drawing.Point(322, 252)
        Me.TxtIFGrouping4.Name = "TxtIFGrouping4"
        Me.TxtIFGrouping4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping4.TabIndex = 66
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(201, 280)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(97, 14)
        Me.Label50.TabIndex = 148
        Me.Label50.Text = "Invoice Grouping 5"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(201, 255)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(97, 14)
        Me.Label58.TabIndex = 147
        Me.Label58.Text = "Invoice Grouping 4"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(201, 230)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(97, 14)
        Me.Label63.TabIndex = 146
        Me.Label63.Text = "Invoice Grouping 3"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(201, 206)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(97, 14)
        Me.Label64.TabIndex = 145
        Me.Label64.Text = "Invoice Grouping 2"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(201, 181)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(97, 14)
        Me.Label65.TabIndex = 144
        Me.Label65.Text = "Invoice Grouping 1"
        '
        'TxtIFLineDetails
        '
        Me.TxtIFLineDetails.Location = New System.Drawing.Point(147, 115)
        Me.TxtIFLineDetails.Name = "TxtIFLineDetails"
        Me.TxtIFLineDetails.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDetails.TabIndex = 50
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(26, 118)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(39, 14)
        Me.Label48.TabIndex = 138
        Me.Label48.Text = "Details"
        '
        'TxtIFLineVATCode
        '
        Me.TxtIFLineVATCode.Location = New System.Drawing.Point(322, 80)
        Me.TxtIFLineVATCode.Name = "TxtIFLineVATCode"
        Me.TxtIFLineVATCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineVATCode.TabIndex = 59
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(201, 88)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 14)
        Me.Label44.TabIndex = 136
        Me.Label44.Text = "VAT Code"
        '
        'TxtIFLineComment1
        '
        Me.TxtIFLineComment1.Location = New System.Drawing.Point(147, 68)
        Me.TxtIFLineComment1.Name = "TxtIFLineComment1"
        Me.TxtIFLineComment1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineComment1.TabIndex = 48
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(26, 71)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 14)
        Me.Label34.TabIndex = 134
        Me.Label34.Text = "Comment 1"
        '
        'TxtIFLineProject
        '
        Me.TxtIFLineProject.Location = New System.Drawing.Point(322, 148)
        Me.TxtIFLineProject.Name = "TxtIFLineProject"
        Me.TxtIFLineProject.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineProject.TabIndex = 62
        '
        'TxtIFLineVATValue
        '
        Me.TxtIFLineVATValue.Location = New System.Drawing.Point(322, 34)
        Me.TxtIFLineVATValue.Name = "TxtIFLineVATValue"
        Me.TxtIFLineVATValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineVATValue.TabIndex = 57
        '
        'TxtIFLineNominalCode
        '
        Me.TxtIFLineNominalCode.Location = New System.Drawing.Point(322, 58)
        Me.TxtIFLineNominalCode.Name = "TxtIFLineNominalCode"
        Me.TxtIFLineNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineNominalCode.TabIndex = 58
        '
        'TxtIFLineDepartment
        '
        Me.TxtIFLineDepartment.Location = New System.Drawing.Point(322, 103)
        Me.TxtIFLineDepartment.Name = "TxtIFLineDepartment"
        Me.TxtIFLineDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDepartment.TabIndex = 60
        '
        'TxtIFLineJobRefLineInfo
        '
        Me.TxtIFLineJobRefLineInfo.Location = New System.Drawing.Point(322, 126)
        Me.TxtIFLineJobRefLineInfo.Name = "TxtIFLineJobRefLineInfo"
        Me.TxtIFLineJobRefLineInfo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineJobRefLineInfo.TabIndex = 61
        '
        'TxtIFLineDescription
        '
        Me.TxtIFLineDescription.Location = New System.Drawing.Point(147, 44)
        Me.TxtIFLineDescription.Name = "TxtIFLineDescription"
        Me.TxtIFLineDescription.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDescription.TabIndex = 47
        '
        'TxtIFLineComment2
        '
        Me.TxtIFLineComment2.Location = New System.Drawing.Point(147, 92)
        Me.TxtIFLineComment2.Name = "TxtIFLineComment2"
        Me.TxtIFLineComment2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineComment2.TabIndex = 49
        '
        'TxtIFLineOrderReference
        '
        Me.TxtIFLineOrderReference.Location = New System.Drawing.Point(147, 139)
        Me.TxtIFLineOrderReference.Name = "TxtIFLineOrderReference"
        Me.TxtIFLineOrderReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineOrderReference.TabIndex = 51
        '
        'TxtIFLineUnits
        '
        Me.TxtIFLineUnits.Location = New System.Drawing.Point(147, 163)
        Me.TxtIFLineUnits.Name = "TxtIFLineUnits"
        Me.TxtIFLineUnits.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineUnits.TabIndex = 52
        '
        'TxtIFLineQuantity
        '
        Me.TxtIFLineQuantity.Location = New System.Drawing.Point(147, 186)
        Me.TxtIFLineQuantity.Name = "TxtIFLineQuantity"
        Me.TxtIFLineQuantity.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineQuantity.TabIndex = 53
        '
        'TxtIFLineUnitPrice
        '
        Me.TxtIFLineUnitPrice.Location = New System.Drawing.Point(147, 210)
        Me.TxtIFLineUnitPrice.Name = "TxtIFLineUnitPrice"
        Me.TxtIFLineUnitPrice.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineUnitPrice.TabIndex = 54
        '
        'TxtIFLineDiscountValue
        '
        Me.TxtIFLineDiscountValue.Location = New System.Drawing.Point(147, 234)
        Me.TxtIFLineDiscountValue.Name = "TxtIFLineDiscountValue"
        Me.TxtIFLineDiscountValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDiscountValue.TabIndex = 55
        '
        'TxtIFLineDiscountPercentage
        '
        Me.TxtIFLineDiscountPercentage.Location = New System.Drawing.Point(322, 10)
        Me.TxtIFLineDiscountPercentage.Name = "TxtIFLineDiscountPercentage"
        Me.TxtIFLineDiscountPercentage.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDiscountPercentage.TabIndex = 56
        '
        'TxtIFLineProductCode
        '
        Me.TxtIFLineProductCode.Location = New System.Drawing.Point(147, 20)
        Me.TxtIFLineProductCode.Name = "TxtIFLineProductCode"
        Me.TxtIFLineProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineProductCode.TabIndex = 46
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(201, 156)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(94, 14)
        Me.Label39.TabIndex = 119
        Me.Label39.Text = "Project Reference"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 14)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Description"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(201, 133)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 14)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Job Ref/Line Info"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(201, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 14)
        Me.Label15.TabIndex = 116
        Me.Label15.Text = "Department"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(201, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 14)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Nominal Code"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(201, 37)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 14)
        Me.Label17.TabIndex = 114
        Me.Label17.Text = "VAT value"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(201, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 14)
        Me.Label19.TabIndex = 113
        Me.Label19.Text = "Discount %"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(26, 237)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(79, 14)
        Me.Label20.TabIndex = 112
        Me.Label20.Text = "Discount Value"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(26, 213)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 14)
        Me.Label21.TabIndex = 111
        Me.Label21.Text = "Unit Price"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(26, 190)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 14)
        Me.Label22.TabIndex = 110
        Me.Label22.Text = "Quantity"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(26, 166)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(31, 14)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "Units"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(26, 95)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(60, 14)
        Me.Label24.TabIndex = 108
        Me.Label24.Text = "Comment 2"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(26, 142)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(89, 14)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "Order Reference"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(26, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(72, 14)
        Me.Label26.TabIndex = 106
        Me.Label26.Text = "Product Code"
        '
        'GrpHeaderAndOrderDetails
        '
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label66)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceNumber)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFOrderNumber)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label49)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFNotes3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label33)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDUNSNumber)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFNotes1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFNotes2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label45)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label46)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label47)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFCustomerContact)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label36)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFCustomerTelephoneNo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label52)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFCustomerOrderNo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress5)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label30)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label51)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress5)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label29)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress4)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFFormat)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress6)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDate)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFAccountReference)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress6)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress4)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceOrCredit)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label38)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label18)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label13)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label11)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label10)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label8)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label9)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label7)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label6)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label5)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label4)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label1)
        Me.GrpHeaderAndOrderDetails.Location = New System.Drawing.Point(2, 13)
        Me.GrpHeaderAndOrderDetails.Name = "GrpHeaderAndOrderDetails"
        Me.GrpHeaderAndOrderDetails.Size = New System.Drawing.Size(330, 344)
        Me.GrpHeaderAndOrderDetails.TabIndex = 131
        Me.GrpHeaderAndOrderDetails.TabStop = False
        Me.GrpHeaderAndOrderDetails.Text = "Header and Order Details"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(175, 290)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(81, 14)
        Me.Label66.TabIndex = 205
        Me.Label66.Text = "Invoice Number"
        '
        'TxtIFInvoiceNumber
        '
        Me.TxtIFInvoiceNumber.Location = New System.Drawing.Point(280, 283)
        Me.TxtIFInvoiceNumber.Name = "TxtIFInvoiceNumber"
        Me.TxtIFInvoiceNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceNumber.TabIndex = 25
        '
        'TxtIFOrderNumber
        '
        Me.TxtIFOrderNumber.Location = New System.Drawing.Point(121, 116)
        Me.TxtIFOrderNumber.Name = "TxtIFOrderNumber"
        Me.TxtIFOrderNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFOrderNumber.TabIndex = 5
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(20, 121)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(75, 14)
        Me.Label49.TabIndex = 203
        Me.Label49.Text = "Order Number"
        '
        'TxtIFNotes3
        '
        Me.TxtIFNotes3.Location = New System.Drawing.Point(280, 233)
        Me.TxtIFNotes3.Name = "TxtIFNotes3"
        Me.TxtIFNotes3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFNotes3.TabIndex = 23
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(175, 240)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(44, 14)
        Me.Label33.TabIndex = 201
        Me.Label33.Text = "Notes 3"
        '
        'TxtIFDUNSNumber
        '
        Me.TxtIFDUNSNumber.Location = New System.Drawing.Point(280, 256)
        Me.TxtIFDUNSNumber.Name = "TxtIFDUNSNumber"
        Me.TxtIFDUNSNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDUNSNumber.TabIndex = 24
        '
        'TxtIFNotes1
        '
        Me.TxtIFNotes1.Location = New System.Drawing.Point(280, 185)
        Me.TxtIFNotes1.Name = "TxtIFNotes1"
        Me.TxtIFNotes1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFNotes1.TabIndex = 21
        '
        'TxtIFNotes2
        '
        Me.TxtIFNotes2.Location = New System.Drawing.Point(280, 209)
        Me.TxtIFNotes2.Name = "TxtIFNotes2"
        Me.TxtIFNotes2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFNotes2.TabIndex = 22
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(175, 216)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(44, 14)
        Me.Label45.TabIndex = 197
        Me.Label45.Text = "Notes 2"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(175, 193)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(44, 14)
        Me.Label46.TabIndex = 196
        Me.Label46.Text = "Notes 1"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(175, 264)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(75, 14)
        Me.Label47.TabIndex = 195
        Me.Label47.Text = "DUNS Number"
        '
        'TxtIFCustomerContact
        '
        Me.TxtIFCustomerContact.Location = New System.Drawing.Point(280, 162)
        Me.TxtIFCustomerContact.Name = "TxtIFCustomerContact"
        Me.TxtIFCustomerContact.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCustomerContact.TabIndex = 20
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(175, 169)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(93, 14)
        Me.Label36.TabIndex = 187
        Me.Label36.Text = "Customer Contact"
        '
        'TxtIFCustomerTelephoneNo
        '
        Me.TxtIFCustomerTelephoneNo.Location = New System.Drawing.Point(280, 138)
        Me.TxtIFCustomerTelephoneNo.Name = "TxtIFCustomerTelephoneNo"
        Me.TxtIFCustomerTelephoneNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCustomerTelephoneNo.TabIndex = 19
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(175, 145)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(85, 14)
        Me.Label52.TabIndex = 185
        Me.Label52.Text = "Customer Tel No"
        '
        'TxtIFCustomerOrderNo
        '
        Me.TxtIFCustomerOrderNo.Location = New System.Drawing.Point(280, 114)
        Me.TxtIFCustomerOrderNo.Name = "TxtIFCustomerOrderNo"
        Me.TxtIFCustomerOrderNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCustomerOrderNo.TabIndex = 18
        '
        'TxtIFInvoiceAddress5
        '
        Me.TxtIFInvoiceAddress5.Location = New System.Drawing.Point(121, 235)
        Me.TxtIFInvoiceAddress5.Name = "TxtIFInvoiceAddress5"
        Me.TxtIFInvoiceAddress5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress5.TabIndex = 10
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(20, 239)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(94, 14)
        Me.Label30.TabIndex = 177
        Me.Label30.Text = "Invoice Address 5"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(175, 122)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(100, 14)
        Me.Label51.TabIndex = 183
        Me.Label51.Text = "Customer Order No"
        '
        'TxtIFDeliveryAddress5
        '
        Me.TxtIFDeliveryAddress5.Location = New System.Drawing.Point(280, 67)
        Me.TxtIFDeliveryAddress5.Name = "TxtIFDeliveryAddress5"
        Me.TxtIFDeliveryAddress5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress5.TabIndex = 16
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(175, 74)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(99, 14)
        Me.Label29.TabIndex = 175
        Me.Label29.Text = "Delivery Address 5"
        '
        'TxtIFDeliveryAddress1
        '
        Me.TxtIFDeliveryAddress1.Location = New System.Drawing.Point(121, 282)
        Me.TxtIFDeliveryAddress1.Name = "TxtIFDeliveryAddress1"
        Me.TxtIFDeliveryAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress1.TabIndex = 12
        '
        'TxtIFDeliveryAddress2
        '
        Me.TxtIFDeliveryAddress2.Location = New System.Drawing.Point(121, 306)
        Me.TxtIFDeliveryAddress2.Name = "TxtIFDeliveryAddress2"
        Me.TxtIFDeliveryAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress2.TabIndex = 13
        '
        'TxtIFDeliveryAddress3
        '
        Me.TxtIFDeliveryAddress3.Location = New System.Drawing.Point(280, 19)
        Me.TxtIFDeliveryAddress3.Name = "TxtIFDeliveryAddress3"
        Me.TxtIFDeliveryAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress3.TabIndex = 14
        '
        'TxtIFDeliveryAddress4
        '
        Me.TxtIFDeliveryAddress4.Location = New System.Drawing.Point(280, 43)
        Me.TxtIFDeliveryAddress4.Name = "TxtIFDeliveryAddress4"
        Me.TxtIFDeliveryAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress4.TabIndex = 15
        '
        'TxtIFFormat
        '
        Me.TxtIFFormat.Location = New System.Drawing.Point(121, 45)
        Me.TxtIFFormat.Name = "TxtIFFormat"
        Me.TxtIFFormat.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFFormat.TabIndex = 2
        '
        'TxtIFInvoiceAddress6
        '
        Me.TxtIFInvoiceAddress6.Location = New System.Drawing.Point(121, 258)
        Me.TxtIFInvoiceAddress6.Name = "TxtIFInvoiceAddress6"
        Me.TxtIFInvoiceAddress6.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress6.TabIndex = 11
        '
        'TxtIFDate
        '
        Me.TxtIFDate.Location = New System.Drawing.Point(121, 69)
        Me.TxtIFDate.Name = "TxtIFDate"
        Me.TxtIFDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDate.TabIndex = 3
        '
        'TxtIFAccountReference
        '
        Me.TxtIFAccountReference.Location = New System.Drawing.Point(121, 93)
        Me.TxtIFAccountReference.Name = "TxtIFAccountReference"
        Me.TxtIFAccountReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFAccountReference.TabIndex = 4
        '
        'TxtIFInvoiceAddress1
        '
        Me.TxtIFInvoiceAddress1.Location = New System.Drawing.Point(121, 140)
        Me.TxtIFInvoiceAddress1.Name = "TxtIFInvoiceAddress1"
        Me.TxtIFInvoiceAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress1.TabIndex = 6
        '
        'TxtIFDeliveryAddress6
        '
        Me.TxtIFDeliveryAddress6.Location = New System.Drawing.Point(280, 90)
        Me.TxtIFDeliveryAddress6.Name = "TxtIFDeliveryAddress6"
        Me.TxtIFDeliveryAddress6.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress6.TabIndex = 17
        '
        'TxtIFInvoiceAddress2
        '
        Me.TxtIFInvoiceAddress2.Location = New System.Drawing.Point(121, 164)
        Me.TxtIFInvoiceAddress2.Name = "TxtIFInvoiceAddress2"
        Me.TxtIFInvoiceAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress2.TabIndex = 7
        '
        'TxtIFInvoiceAddress3
        '
        Me.TxtIFInvoiceAddress3.Location = New System.Drawing.Point(121, 187)
        Me.TxtIFInvoiceAddress3.Name = "TxtIFInvoiceAddress3"
        Me.TxtIFInvoiceAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress3.TabIndex = 8
        '
        'TxtIFInvoiceAddress4
        '
        Me.TxtIFInvoiceAddress4.Location = New System.Drawing.Point(121, 211)
        Me.TxtIFInvoiceAddress4.Name = "TxtIFInvoiceAddress4"
        Me.TxtIFInvoiceAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress4.TabIndex = 9
        '
        'TxtIFInvoiceOrCredit
        '
        Me.TxtIFInvoiceOrCredit.Location = New System.Drawing.Point(121, 22)
        Me.TxtIFInvoiceOrCredit.Name = "TxtIFInvoiceOrCredit"
        Me.TxtIFInvoiceOrCredit.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceOrCredit.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(20, 286)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(99, 14)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = "Delivery Address 1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(20, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Format"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(175, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(99, 14)
        Me.Label13.TabIndex = 148
        Me.Label13.Text = "Delivery Address 4"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(175, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 14)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Delivery Address 3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 310)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Delivery Address 2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 215)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Invoice Address 4"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(175, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 14)
        Me.Label9.TabIndex = 145
        Me.Label9.Text = "Delivery Address 6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Invoice Address 3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Invoice Address 2"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Invoice Address 1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Customer Account"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 263)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 14)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Invoice Address 6"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Invoice Or Credit"
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(2, 363)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 37)
        Me.GrpFileDtls.TabIndex = 135
        Me.GrpFileDtls.TabStop = False
        '
        'BtnBrowseForFile
        '
        Me.BtnBrowseForFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBrowseForFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBrowseForFile.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowseForFile.Location = New System.Drawing.Point(956, 6)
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
        Me.Label41.Location = New System.Drawing.Point(382, 13)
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
        Me.Label40.Location = New System.Drawing.Point(13, 17)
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
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(2, 410)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1046, 32)
        Me.PnlCommandBoxes.TabIndex = 134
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
        Me.BtnStoreToFile.Location = New System.Drawing.Point(320, 4)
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
        Me.BtnTFCancel.Location = New System.Drawing.Point(939, 4)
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
        Me.BtnTFSave.Location = New System.Drawing.Point(3, 4)
        Me.BtnTFSave.Name = "BtnTFSave"
        Me.BtnTFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnTFSave.TabIndex = 0
        Me.BtnTFSave.Text = "&Save"
        Me.BtnTFSave.UseVisualStyleBackColor = False
        '
        'ChkBoxDescription
        '
        Me.ChkBoxDescription.AutoSize = True
        Me.ChkBoxDescription.Location = New System.Drawing.Point(681, 339)
        Me.ChkBoxDescription.Name = "ChkBoxDescription"
        Me.ChkBoxDescription.Size = New System.Drawing.Size(263, 18)
        Me.ChkBoxDescription.TabIndex = 136
        Me.ChkBoxDescription.Text = "Override Stock Description with Sage description"
        Me.ChkBoxDescription.UseVisualStyleBackColor = True
        '
        'TxtIFAnalysis1
        '
        Me.TxtIFAnalysis1.Location = New System.Drawing.Point(284, 243)
        Me.TxtIFAnalysis1.Name = "TxtIFAnalysis1"
        Me.TxtIFAnalysis1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFAnalysis1.TabIndex = 43
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(176, 246)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(58, 14)
        Me.Label67.TabIndex = 219
        Me.Label67.Text = "Analysis 1"
        '
        'TxtIFAnalysis2
        '
        Me.TxtIFAnalysis2.Location = New System.Drawing.Point(284, 269)
        Me.TxtIFAnalysis2.Name = "TxtIFAnalysis2"
        Me.TxtIFAnalysis2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFAnalysis2.TabIndex = 44
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(176, 272)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(58, 14)
        Me.Label68.TabIndex = 221
        Me.Label68.Text = "Analysis 2"
        '
        'TxtIFAnalysis3
        '
        Me.TxtIFAnalysis3.Location = New System.Drawing.Point(284, 295)
        Me.TxtIFAnalysis3.Name = "TxtIFAnalysis3"
        Me.TxtIFAnalysis3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFAnalysis3.TabIndex = 45
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(176, 295)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(58, 14)
        Me.Label69.TabIndex = 223
        Me.Label69.Text = "Analysis 3"
        '
        'FrmInvoiceStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1052, 445)
        Me.Controls.Add(Me.ChkBoxDescription)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.GrpFooterAndPayment)
        Me.Controls.Add(Me.GrpLineDetails)
        Me.Controls.Add(Me.GrpHeaderAndOrderDetails)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInvoiceStructure"
        Me.Text = "Invoice Structure"
        Me.GrpFooterAndPayment.ResumeLayout(False)
        Me.GrpFooterAndPayment.PerformLayout()
        Me.GrpLineDetails.ResumeLayout(False)
        Me.GrpLineDetails.PerformLayout()
        Me.GrpHeaderAndOrderDetails.ResumeLayout(False)
        Me.GrpHeaderAndOrderDetails.PerformLayout()
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
