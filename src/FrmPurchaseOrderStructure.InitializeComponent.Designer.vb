Partial Class FrmPurchaseOrderStructure
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPurchaseOrderStructure))
        Me.GrpFooterAndPayment = New System.Windows.Forms.GroupBox()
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
        Me.TxtIFCarriageVATValue = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtIFCarriageNet = New System.Windows.Forms.TextBox()
        Me.TxtIFCarriageVATCode = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtIFSettlementDiscPercentage = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GrpLineDetails = New System.Windows.Forms.GroupBox()
        Me.TxtIFLineCostCode = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtIFLineDueDate = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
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
        Me.TxtIFPONo = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtIFDueDate = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtIFCostCode = New System.Windows.Forms.TextBox()
        Me.TxtIFFormat = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TxtIFProject = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtIFReference = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtIFNotes3 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtIFDUNSNumber = New System.Windows.Forms.TextBox()
        Me.TxtIFNotes1 = New System.Windows.Forms.TextBox()
        Me.TxtIFNotes2 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtIFSupplierContact = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtIFSupplierTelephoneNo = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtIFSupplierOrderNo = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress5 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtIFDeliveryAddress5 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtIFDeliveryAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress4 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress6 = New System.Windows.Forms.TextBox()
        Me.TxtIFDate = New System.Windows.Forms.TextBox()
        Me.TxtIFAccountReference = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtIFDeliveryAddress6 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceAddress4 = New System.Windows.Forms.TextBox()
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
        Me.txtIFAnalysis1 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtIFAnalysis2 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtIFAnalysis3 = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.GrpFooterAndPayment.SuspendLayout()
        Me.GrpLineDetails.SuspendLayout()
        Me.GrpHeaderAndOrderDetails.SuspendLayout()
        Me.GrpFileDtls.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpFooterAndPayment
        '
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
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageVATValue)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label32)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label28)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageNet)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFCarriageVATCode)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label31)
        Me.GrpFooterAndPayment.Controls.Add(Me.TxtIFSettlementDiscPercentage)
        Me.GrpFooterAndPayment.Controls.Add(Me.Label37)
        Me.GrpFooterAndPayment.Location = New System.Drawing.Point(358, 14)
        Me.GrpFooterAndPayment.Name = "GrpFooterAndPayment"
        Me.GrpFooterAndPayment.Size = New System.Drawing.Size(304, 378)
        Me.GrpFooterAndPayment.TabIndex = 132
        Me.GrpFooterAndPayment.TabStop = False
        Me.GrpFooterAndPayment.Text = "Footer and Payment Details"
        '
        'TxtIFCarriageNominalCode
        '
        Me.TxtIFCarriageNominalCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCarriageNominalCode.Location = New System.Drawing.Point(148, 94)
        Me.TxtIFCarriageNominalCode.Name = "TxtIFCarriageNominalCode"
        Me.TxtIFCarriageNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageNominalCode.TabIndex = 33
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(19, 99)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(116, 14)
        Me.Label57.TabIndex = 193
        Me.Label57.Text = "Carriage Nominal Code"
        '
        'TxtIFCarriageDepartment
        '
        Me.TxtIFCarriageDepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCarriageDepartment.Location = New System.Drawing.Point(148, 118)
        Me.TxtIFCarriageDepartment.Name = "TxtIFCarriageDepartment"
        Me.TxtIFCarriageDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageDepartment.TabIndex = 34
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(19, 124)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(106, 14)
        Me.Label56.TabIndex = 191
        Me.Label56.Text = "Carriage Department"
        '
        'TxtIFCourier
        '
        Me.TxtIFCourier.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCourier.Location = New System.Drawing.Point(148, 143)
        Me.TxtIFCourier.Name = "TxtIFCourier"
        Me.TxtIFCourier.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCourier.TabIndex = 35
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(19, 149)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(42, 14)
        Me.Label55.TabIndex = 189
        Me.Label55.Text = "Courier"
        '
        'TxtIFSettlementDays
        '
        Me.TxtIFSettlementDays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFSettlementDays.Location = New System.Drawing.Point(148, 193)
        Me.TxtIFSettlementDays.Name = "TxtIFSettlementDays"
        Me.TxtIFSettlementDays.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFSettlementDays.TabIndex = 37
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(19, 198)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(85, 14)
        Me.Label54.TabIndex = 187
        Me.Label54.Text = "Settlement Days"
        '
        'TxtIFConsignmentNo
        '
        Me.TxtIFConsignmentNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFConsignmentNo.Location = New System.Drawing.Point(148, 168)
        Me.TxtIFConsignmentNo.Name = "TxtIFConsignmentNo"
        Me.TxtIFConsignmentNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFConsignmentNo.TabIndex = 36
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(19, 173)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(85, 14)
        Me.Label53.TabIndex = 185
        Me.Label53.Text = "Consignment No"
        '
        'TxtIFCarriageVATValue
        '
        Me.TxtIFCarriageVATValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCarriageVATValue.Location = New System.Drawing.Point(148, 44)
        Me.TxtIFCarriageVATValue.Name = "TxtIFCarriageVATValue"
        Me.TxtIFCarriageVATValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageVATValue.TabIndex = 31
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(19, 50)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(100, 14)
        Me.Label32.TabIndex = 181
        Me.Label32.Text = "Carriage VAT value"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(19, 25)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(67, 14)
        Me.Label28.TabIndex = 173
        Me.Label28.Text = "Carriage Net"
        '
        'TxtIFCarriageNet
        '
        Me.TxtIFCarriageNet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCarriageNet.Location = New System.Drawing.Point(148, 19)
        Me.TxtIFCarriageNet.Name = "TxtIFCarriageNet"
        Me.TxtIFCarriageNet.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageNet.TabIndex = 30
        '
        'TxtIFCarriageVATCode
        '
        Me.TxtIFCarriageVATCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCarriageVATCode.Location = New System.Drawing.Point(148, 69)
        Me.TxtIFCarriageVATCode.Name = "TxtIFCarriageVATCode"
        Me.TxtIFCarriageVATCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCarriageVATCode.TabIndex = 32
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(19, 74)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(99, 14)
        Me.Label31.TabIndex = 179
        Me.Label31.Text = "Carriage VAT Code"
        '
        'TxtIFSettlementDiscPercentage
        '
        Me.TxtIFSettlementDiscPercentage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFSettlementDiscPercentage.Location = New System.Drawing.Point(148, 218)
        Me.TxtIFSettlementDiscPercentage.Name = "TxtIFSettlementDiscPercentage"
        Me.TxtIFSettlementDiscPercentage.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFSettlementDiscPercentage.TabIndex = 38
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(19, 223)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(94, 14)
        Me.Label37.TabIndex = 151
        Me.Label37.Text = "Settlement Disc %"
        '
        'GrpLineDetails
        '
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineCostCode)
        Me.GrpLineDetails.Controls.Add(Me.Label35)
        Me.GrpLineDetails.Controls.Add(Me.TxtIFLineDueDate)
        Me.GrpLineDetails.Controls.Add(Me.Label67)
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
        Me.GrpLineDetails.Location = New System.Drawing.Point(668, 14)
        Me.GrpLineDetails.Name = "GrpLineDetails"
        Me.GrpLineDetails.Size = New System.Drawing.Size(373, 378)
        Me.GrpLineDetails.TabIndex = 133
        Me.GrpLineDetails.TabStop = False
        Me.GrpLineDetails.Text = "Line Details and Order Grouping"
        '
        'TxtIFLineCostCode
        '
        Me.TxtIFLineCostCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineCostCode.Location = New System.Drawing.Point(322, 113)
        Me.TxtIFLineCostCode.Name = "TxtIFLineCostCode"
        Me.TxtIFLineCostCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineCostCode.TabIndex = 56
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(201, 116)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(57, 14)
        Me.Label35.TabIndex = 152
        Me.Label35.Text = "Cost Code"
        '
        'TxtIFLineDueDate
        '
        Me.TxtIFLineDueDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineDueDate.Location = New System.Drawing.Point(322, 137)
        Me.TxtIFLineDueDate.Name = "TxtIFLineDueDate"
        Me.TxtIFLineDueDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDueDate.TabIndex = 57
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(201, 139)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(51, 14)
        Me.Label67.TabIndex = 150
        Me.Label67.Text = "Due Date"
        '
        'TxtIFGrouping5
        '
        Me.TxtIFGrouping5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFGrouping5.Location = New System.Drawing.Point(322, 307)
        Me.TxtIFGrouping5.Name = "TxtIFGrouping5"
        Me.TxtIFGrouping5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping5.TabIndex = 62
        '
        'TxtIFGrouping1
        '
        Me.TxtIFGrouping1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFGrouping1.Location = New System.Drawing.Point(322, 212)
        Me.TxtIFGrouping1.Name = "TxtIFGrouping1"
        Me.TxtIFGrouping1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping1.TabIndex = 58
        '
        'TxtIFGrouping2
        '
        Me.TxtIFGrouping2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFGrouping2.Location = New System.Drawing.Point(322, 236)
        Me.TxtIFGrouping2.Name = "TxtIFGrouping2"
        Me.TxtIFGrouping2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping2.TabIndex = 59
        '
        'TxtIFGrouping3
        '
        Me.TxtIFGrouping3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFGrouping3.Location = New System.Drawing.Point(322, 260)
        Me.TxtIFGrouping3.Name = "TxtIFGrouping3"
        Me.TxtIFGrouping3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping3.TabIndex = 60
        '
        'TxtIFGrouping4
        '
        Me.TxtIFGrouping4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFGrouping4.Location = New System.Drawing.Point(322, 283)
        Me.TxtIFGrouping4.Name = "TxtIFGrouping4"
        Me.TxtIFGrouping4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping4.TabIndex = 61
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(201, 313)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 14)
        Me.Label50.TabIndex = 148
        Me.Label50.Text = "Order Grouping 5"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(201, 289)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(91, 14)
        Me.Label58.TabIndex = 147
        Me.Label58.Text = "Order Grouping 4"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(201, 264)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(91, 14)
        Me.Label63.TabIndex = 146
        Me.Label63.Text = "Order Grouping 3"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(201, 239)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(91, 14)
        Me.Label64.TabIndex = 145
        Me.Label64.Text = "Order Grouping 2"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(201, 214)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(91, 14)
        Me.Label65.TabIndex = 144
        Me.Label65.Text = "Order Grouping 1"
        '
        'TxtIFLineDetails
        '
        Me.TxtIFLineDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineDetails.Location = New System.Drawing.Point(147, 115)
        Me.TxtIFLineDetails.Name = "TxtIFLineDetails"
        Me.TxtIFLineDetails.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDetails.TabIndex = 43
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
        Me.TxtIFLineVATCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineVATCode.Location = New System.Drawing.Point(322, 18)
        Me.TxtIFLineVATCode.Name = "TxtIFLineVATCode"
        Me.TxtIFLineVATCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineVATCode.TabIndex = 52
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(201, 26)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(55, 14)
        Me.Label44.TabIndex = 136
        Me.Label44.Text = "VAT Code"
        '
        'TxtIFLineComment1
        '
        Me.TxtIFLineComment1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineComment1.Location = New System.Drawing.Point(147, 68)
        Me.TxtIFLineComment1.Name = "TxtIFLineComment1"
        Me.TxtIFLineComment1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineComment1.TabIndex = 41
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
        Me.TxtIFLineProject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineProject.Location = New System.Drawing.Point(322, 89)
        Me.TxtIFLineProject.Name = "TxtIFLineProject"
        Me.TxtIFLineProject.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineProject.TabIndex = 55
        '
        'TxtIFLineVATValue
        '
        Me.TxtIFLineVATValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineVATValue.Location = New System.Drawing.Point(147, 281)
        Me.TxtIFLineVATValue.Name = "TxtIFLineVATValue"
        Me.TxtIFLineVATValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineVATValue.TabIndex = 50
        '
        'TxtIFLineNominalCode
        '
        Me.TxtIFLineNominalCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineNominalCode.Location = New System.Drawing.Point(147, 305)
        Me.TxtIFLineNominalCode.Name = "TxtIFLineNominalCode"
        Me.TxtIFLineNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineNominalCode.TabIndex = 51
        '
        'TxtIFLineDepartment
        '
        Me.TxtIFLineDepartment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineDepartment.Location = New System.Drawing.Point(322, 42)
        Me.TxtIFLineDepartment.Name = "TxtIFLineDepartment"
        Me.TxtIFLineDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDepartment.TabIndex = 53
        '
        'TxtIFLineJobRefLineInfo
        '
        Me.TxtIFLineJobRefLineInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineJobRefLineInfo.Location = New System.Drawing.Point(322, 66)
        Me.TxtIFLineJobRefLineInfo.Name = "TxtIFLineJobRefLineInfo"
        Me.TxtIFLineJobRefLineInfo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineJobRefLineInfo.TabIndex = 54
        '
        'TxtIFLineDescription
        '
        Me.TxtIFLineDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineDescription.Location = New System.Drawing.Point(147, 44)
        Me.TxtIFLineDescription.Name = "TxtIFLineDescription"
        Me.TxtIFLineDescription.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDescription.TabIndex = 40
        '
        'TxtIFLineComment2
        '
        Me.TxtIFLineComment2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineComment2.Location = New System.Drawing.Point(147, 92)
        Me.TxtIFLineComment2.Name = "TxtIFLineComment2"
        Me.TxtIFLineComment2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineComment2.TabIndex = 42
        '
        'TxtIFLineOrderReference
        '
        Me.TxtIFLineOrderReference.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineOrderReference.Location = New System.Drawing.Point(147, 139)
        Me.TxtIFLineOrderReference.Name = "TxtIFLineOrderReference"
        Me.TxtIFLineOrderReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineOrderReference.TabIndex = 44
        '
        'TxtIFLineUnits
        '
        Me.TxtIFLineUnits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineUnits.Location = New System.Drawing.Point(147, 163)
        Me.TxtIFLineUnits.Name = "TxtIFLineUnits"
        Me.TxtIFLineUnits.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineUnits.TabIndex = 45
        '
        'TxtIFLineQuantity
        '
        Me.TxtIFLineQuantity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineQuantity.Location = New System.Drawing.Point(147, 186)
        Me.TxtIFLineQuantity.Name = "TxtIFLineQuantity"
        Me.TxtIFLineQuantity.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineQuantity.TabIndex = 46
        '
        'TxtIFLineUnitPrice
        '
        Me.TxtIFLineUnitPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineUnitPrice.Location = New System.Drawing.Point(147, 210)
        Me.TxtIFLineUnitPrice.Name = "TxtIFLineUnitPrice"
        Me.TxtIFLineUnitPrice.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineUnitPrice.TabIndex = 47
        '
        'TxtIFLineDiscountValue
        '
        Me.TxtIFLineDiscountValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineDiscountValue.Location = New System.Drawing.Point(147, 234)
        Me.TxtIFLineDiscountValue.Name = "TxtIFLineDiscountValue"
        Me.TxtIFLineDiscountValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDiscountValue.TabIndex = 48
        '
        'TxtIFLineDiscountPercentage
        '
        Me.TxtIFLineDiscountPercentage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineDiscountPercentage.Location = New System.Drawing.Point(147, 257)
        Me.TxtIFLineDiscountPercentage.Name = "TxtIFLineDiscountPercentage"
        Me.TxtIFLineDiscountPercentage.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDiscountPercentage.TabIndex = 49
        '
        'TxtIFLineProductCode
        '
        Me.TxtIFLineProductCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFLineProductCode.Location = New System.Drawing.Point(147, 20)
        Me.TxtIFLineProductCode.Name = "TxtIFLineProductCode"
        Me.TxtIFLineProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineProductCode.TabIndex = 39
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(201, 94)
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
        Me.Label14.Location = New System.Drawing.Point(201, 71)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 14)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Job Ref/Line Info"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(201, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 14)
        Me.Label15.TabIndex = 116
        Me.Label15.Text = "Department"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(26, 308)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 14)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Nominal Code"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(26, 284)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 14)
        Me.Label17.TabIndex = 114
        Me.Label17.Text = "VAT value"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(26, 261)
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
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.txtIFAnalysis3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label60)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFAnalysis2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label59)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.txtIFAnalysis1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label43)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFPONo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label42)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDueDate)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label27)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFCostCode)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFFormat)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label68)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFProject)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFReference)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label49)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFNotes3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label33)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDUNSNumber)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFNotes1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFNotes2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label45)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label46)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label47)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.txtIFSupplierContact)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label36)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFSupplierTelephoneNo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label52)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFSupplierOrderNo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress5)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label30)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label51)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress5)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label29)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress4)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress6)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDate)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFAccountReference)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress1)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDeliveryAddress6)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress3)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceAddress4)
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
        Me.GrpHeaderAndOrderDetails.Location = New System.Drawing.Point(2, 13)
        Me.GrpHeaderAndOrderDetails.Name = "GrpHeaderAndOrderDetails"
        Me.GrpHeaderAndOrderDetails.Size = New System.Drawing.Size(350, 379)
        Me.GrpHeaderAndOrderDetails.TabIndex = 131
        Me.GrpHeaderAndOrderDetails.TabStop = False
        Me.GrpHeaderAndOrderDetails.Text = "Header and Order Details"
        '
        'TxtIFPONo
        '
        Me.TxtIFPONo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFPONo.Location = New System.Drawing.Point(138, 22)
        Me.TxtIFPONo.Name = "TxtIFPONo"
        Me.TxtIFPONo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFPONo.TabIndex = 212
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(25, 27)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(61, 14)
        Me.Label42.TabIndex = 213
        Me.Label42.Text = "PO Number"
        '
        'TxtIFDueDate
        '
        Me.TxtIFDueDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDueDate.Location = New System.Drawing.Point(299, 281)
        Me.TxtIFDueDate.Name = "TxtIFDueDate"
        Me.TxtIFDueDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDueDate.TabIndex = 26
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(194, 286)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(51, 14)
        Me.Label27.TabIndex = 211
        Me.Label27.Text = "Due Date"
        '
        'TxtIFCostCode
        '
        Me.TxtIFCostCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFCostCode.Location = New System.Drawing.Point(138, 135)
        Me.TxtIFCostCode.Name = "TxtIFCostCode"
        Me.TxtIFCostCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFCostCode.TabIndex = 6
        '
        'TxtIFFormat
        '
        Me.TxtIFFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFFormat.Location = New System.Drawing.Point(138, 22)
        Me.TxtIFFormat.Name = "TxtIFFormat"
        Me.TxtIFFormat.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFFormat.TabIndex = 1
        Me.TxtIFFormat.Visible = False
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(25, 138)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(57, 14)
        Me.Label68.TabIndex = 209
        Me.Label68.Text = "Cost Code"
        '
        'TxtIFProject
        '
        Me.TxtIFProject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFProject.Location = New System.Drawing.Point(138, 112)
        Me.TxtIFProject.Name = "TxtIFProject"
        Me.TxtIFProject.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFProject.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 14)
        Me.Label1.TabIndex = 207
        Me.Label1.Text = "Project Ref"
        '
        'TxtIFReference
        '
        Me.TxtIFReference.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFReference.Location = New System.Drawing.Point(138, 89)
        Me.TxtIFReference.Name = "TxtIFReference"
        Me.TxtIFReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFReference.TabIndex = 4
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(25, 94)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(58, 14)
        Me.Label49.TabIndex = 203
        Me.Label49.Text = "Reference"
        '
        'TxtIFNotes3
        '
        Me.TxtIFNotes3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFNotes3.Location = New System.Drawing.Point(299, 234)
        Me.TxtIFNotes3.Name = "TxtIFNotes3"
        Me.TxtIFNotes3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFNotes3.TabIndex = 24
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(194, 239)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(44, 14)
        Me.Label33.TabIndex = 201
        Me.Label33.Text = "Notes 3"
        '
        'TxtIFDUNSNumber
        '
        Me.TxtIFDUNSNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDUNSNumber.Location = New System.Drawing.Point(299, 257)
        Me.TxtIFDUNSNumber.Name = "TxtIFDUNSNumber"
        Me.TxtIFDUNSNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDUNSNumber.TabIndex = 25
        '
        'TxtIFNotes1
        '
        Me.TxtIFNotes1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFNotes1.Location = New System.Drawing.Point(299, 186)
        Me.TxtIFNotes1.Name = "TxtIFNotes1"
        Me.TxtIFNotes1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFNotes1.TabIndex = 22
        '
        'TxtIFNotes2
        '
        Me.TxtIFNotes2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFNotes2.Location = New System.Drawing.Point(299, 210)
        Me.TxtIFNotes2.Name = "TxtIFNotes2"
        Me.TxtIFNotes2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFNotes2.TabIndex = 23
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(194, 215)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(44, 14)
        Me.Label45.TabIndex = 197
        Me.Label45.Text = "Notes 2"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(194, 192)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(44, 14)
        Me.Label46.TabIndex = 196
        Me.Label46.Text = "Notes 1"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(194, 263)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(75, 14)
        Me.Label47.TabIndex = 195
        Me.Label47.Text = "DUNS Number"
        '
        'txtIFSupplierContact
        '
        Me.txtIFSupplierContact.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIFSupplierContact.Location = New System.Drawing.Point(299, 163)
        Me.txtIFSupplierContact.Name = "txtIFSupplierContact"
        Me.txtIFSupplierContact.Size = New System.Drawing.Size(28, 20)
        Me.txtIFSupplierContact.TabIndex = 21
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(194, 168)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(86, 14)
        Me.Label36.TabIndex = 187
        Me.Label36.Text = "Supplier Contact"
        '
        'TxtIFSupplierTelephoneNo
        '
        Me.TxtIFSupplierTelephoneNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFSupplierTelephoneNo.Location = New System.Drawing.Point(299, 139)
        Me.TxtIFSupplierTelephoneNo.Name = "TxtIFSupplierTelephoneNo"
        Me.TxtIFSupplierTelephoneNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFSupplierTelephoneNo.TabIndex = 20
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(194, 144)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(78, 14)
        Me.Label52.TabIndex = 185
        Me.Label52.Text = "Supplier Tel No"
        '
        'TxtIFSupplierOrderNo
        '
        Me.TxtIFSupplierOrderNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFSupplierOrderNo.Location = New System.Drawing.Point(299, 115)
        Me.TxtIFSupplierOrderNo.Name = "TxtIFSupplierOrderNo"
        Me.TxtIFSupplierOrderNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFSupplierOrderNo.TabIndex = 19
        '
        'TxtIFInvoiceAddress5
        '
        Me.TxtIFInvoiceAddress5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFInvoiceAddress5.Location = New System.Drawing.Point(138, 248)
        Me.TxtIFInvoiceAddress5.Name = "TxtIFInvoiceAddress5"
        Me.TxtIFInvoiceAddress5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress5.TabIndex = 11
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(25, 250)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(94, 14)
        Me.Label30.TabIndex = 177
        Me.Label30.Text = "Invoice Address 5"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(194, 121)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(93, 14)
        Me.Label51.TabIndex = 183
        Me.Label51.Text = "Supplier Order No"
        '
        'TxtIFDeliveryAddress5
        '
        Me.TxtIFDeliveryAddress5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDeliveryAddress5.Location = New System.Drawing.Point(299, 68)
        Me.TxtIFDeliveryAddress5.Name = "TxtIFDeliveryAddress5"
        Me.TxtIFDeliveryAddress5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress5.TabIndex = 17
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(194, 73)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(99, 14)
        Me.Label29.TabIndex = 175
        Me.Label29.Text = "Delivery Address 5"
        '
        'TxtIFDeliveryAddress1
        '
        Me.TxtIFDeliveryAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDeliveryAddress1.Location = New System.Drawing.Point(138, 293)
        Me.TxtIFDeliveryAddress1.Name = "TxtIFDeliveryAddress1"
        Me.TxtIFDeliveryAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress1.TabIndex = 13
        '
        'TxtIFDeliveryAddress2
        '
        Me.TxtIFDeliveryAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDeliveryAddress2.Location = New System.Drawing.Point(138, 316)
        Me.TxtIFDeliveryAddress2.Name = "TxtIFDeliveryAddress2"
        Me.TxtIFDeliveryAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress2.TabIndex = 14
        '
        'TxtIFDeliveryAddress3
        '
        Me.TxtIFDeliveryAddress3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDeliveryAddress3.Location = New System.Drawing.Point(299, 20)
        Me.TxtIFDeliveryAddress3.Name = "TxtIFDeliveryAddress3"
        Me.TxtIFDeliveryAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress3.TabIndex = 15
        '
        'TxtIFDeliveryAddress4
        '
        Me.TxtIFDeliveryAddress4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDeliveryAddress4.Location = New System.Drawing.Point(299, 44)
        Me.TxtIFDeliveryAddress4.Name = "TxtIFDeliveryAddress4"
        Me.TxtIFDeliveryAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress4.TabIndex = 16
        '
        'TxtIFInvoiceAddress6
        '
        Me.TxtIFInvoiceAddress6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFInvoiceAddress6.Location = New System.Drawing.Point(138, 270)
        Me.TxtIFInvoiceAddress6.Name = "TxtIFInvoiceAddress6"
        Me.TxtIFInvoiceAddress6.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress6.TabIndex = 12
        '
        'TxtIFDate
        '
        Me.TxtIFDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDate.Location = New System.Drawing.Point(138, 44)
        Me.TxtIFDate.Name = "TxtIFDate"
        Me.TxtIFDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDate.TabIndex = 2
        '
        'TxtIFAccountReference
        '
        Me.TxtIFAccountReference.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFAccountReference.Location = New System.Drawing.Point(138, 67)
        Me.TxtIFAccountReference.Name = "TxtIFAccountReference"
        Me.TxtIFAccountReference.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFAccountReference.TabIndex = 3
        '
        'TxtIFInvoiceAddress1
        '
        Me.TxtIFInvoiceAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFInvoiceAddress1.Location = New System.Drawing.Point(138, 157)
        Me.TxtIFInvoiceAddress1.Name = "TxtIFInvoiceAddress1"
        Me.TxtIFInvoiceAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress1.TabIndex = 7
        '
        'TxtIFDeliveryAddress6
        '
        Me.TxtIFDeliveryAddress6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFDeliveryAddress6.Location = New System.Drawing.Point(299, 92)
        Me.TxtIFDeliveryAddress6.Name = "TxtIFDeliveryAddress6"
        Me.TxtIFDeliveryAddress6.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDeliveryAddress6.TabIndex = 18
        '
        'TxtIFInvoiceAddress2
        '
        Me.TxtIFInvoiceAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFInvoiceAddress2.Location = New System.Drawing.Point(138, 180)
        Me.TxtIFInvoiceAddress2.Name = "TxtIFInvoiceAddress2"
        Me.TxtIFInvoiceAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress2.TabIndex = 8
        '
        'TxtIFInvoiceAddress3
        '
        Me.TxtIFInvoiceAddress3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFInvoiceAddress3.Location = New System.Drawing.Point(138, 202)
        Me.TxtIFInvoiceAddress3.Name = "TxtIFInvoiceAddress3"
        Me.TxtIFInvoiceAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress3.TabIndex = 9
        '
        'TxtIFInvoiceAddress4
        '
        Me.TxtIFInvoiceAddress4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFInvoiceAddress4.Location = New System.Drawing.Point(138, 225)
        Me.TxtIFInvoiceAddress4.Name = "TxtIFInvoiceAddress4"
        Me.TxtIFInvoiceAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceAddress4.TabIndex = 10
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(25, 295)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(99, 14)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = "Delivery Address 1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(25, 27)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Format"
        Me.Label18.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(194, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(99, 14)
        Me.Label13.TabIndex = 148
        Me.Label13.Text = "Delivery Address 4"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(194, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 14)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Delivery Address 3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 317)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Delivery Address 2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 227)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Invoice Address 4"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(194, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 14)
        Me.Label9.TabIndex = 145
        Me.Label9.Text = "Delivery Address 6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Invoice Address 3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Invoice Address 2"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 159)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Invoice Address 1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Supplier Account"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 271)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 14)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Invoice Address 6"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Date"
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GrpFileDtls.Location = New System.Drawing.Point(0, 392)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1045, 37)
        Me.GrpFileDtls.TabIndex = 135
        Me.GrpFileDtls.TabStop = False
        '
        'BtnBrowseForFile
        '
        Me.BtnBrowseForFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBrowseForFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBrowseForFile.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowseForFile.Location = New System.Drawing.Point(956, 9)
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
        Me.Label40.Location = New System.Drawing.Point(13, 13)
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
        Me.PnlCommandBoxes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(0, 429)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1045, 32)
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
        'txtIFAnalysis1
        '
        Me.txtIFAnalysis1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIFAnalysis1.Location = New System.Drawing.Point(299, 305)
        Me.txtIFAnalysis1.Name = "txtIFAnalysis1"
        Me.txtIFAnalysis1.Size = New System.Drawing.Size(28, 20)
        Me.txtIFAnalysis1.TabIndex = 27
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(194, 310)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(58, 14)
        Me.Label43.TabIndex = 215
        Me.Label43.Text = "Analysis 1"
        '
        'TxtIFAnalysis2
        '
        Me.TxtIFAnalysis2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIFAnalysis2.Location = New System.Drawing.Point(299, 330)
        Me.TxtIFAnalysis2.Name = "TxtIFAnalysis2"
        Me.TxtIFAnalysis2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFAnalysis2.TabIndex = 28
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(194, 335)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(58, 14)
        Me.Label59.TabIndex = 217
        Me.Label59.Text = "Analysis 2"
        '
        'txtIFAnalysis3
        '
        Me.txtIFAnalysis3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIFAnalysis3.Location = New System.Drawing.Point(299, 357)
        Me.txtIFAnalysis3.Name = "txtIFAnalysis3"
        Me.txtIFAnalysis3.Size = New System.Drawing.Size(28, 20)
        Me.txtIFAnalysis3.TabIndex = 29
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(194, 362)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(58, 14)
        Me.Label60.TabIndex = 219
        Me.Label60.Text = "Analysis 3"
        '
        'FrmPurchaseOrderStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1045, 461)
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
        Me.Name = "FrmPurchaseOrderStructure"
        Me.Text = "Purchase Order Structure"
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

    End Sub
End Class
