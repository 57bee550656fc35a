Partial Class frmNCALLStructure
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNCALLStructure))
        Me.GrpFileDtls = New System.Windows.Forms.GroupBox
        Me.BtnBrowseForFile = New System.Windows.Forms.Button
        Me.TxtDefaultLocation = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.TxtNoOfHeadingLines = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel
        Me.BtnRestoreFromFile = New System.Windows.Forms.Button
        Me.BtnStoreToFile = New System.Windows.Forms.Button
        Me.BtnTFCancel = New System.Windows.Forms.Button
        Me.BtnTFSave = New System.Windows.Forms.Button
        Me.GrpSupplierGeneral = New System.Windows.Forms.GroupBox
        Me.GrpBoxOutgoingCalls = New System.Windows.Forms.GroupBox
        Me.TxtNFOutgoingTotalCharged = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.TxtNFOutgoingIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFOutgoingCharged = New System.Windows.Forms.TextBox
        Me.TxtNFOutgoingCostPerCall = New System.Windows.Forms.TextBox
        Me.TxtNFOutgoingCalls = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.GrpOOHCalls = New System.Windows.Forms.GroupBox
        Me.TxtNFOOHTotalCharged = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.TxtNFOOHIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFOOHCharged = New System.Windows.Forms.TextBox
        Me.TxtNFOOHCostPer = New System.Windows.Forms.TextBox
        Me.TxtNFOOH = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.GrpMessageRelayed = New System.Windows.Forms.GroupBox
        Me.TxtNFMessagesRelayedTotalCost = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TxtNFMessagesRelayedIncluded = New System.Windows.Forms.TextBox
        Me.TxtMessagesRelayedCharged = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesRelayedCostPer = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesRelayed = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.GrpMessagesTexted = New System.Windows.Forms.GroupBox
        Me.TxtNFMessagesTextedTotalCostMessageTexted = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtNFMessagesTextedIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesTextedCharged = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesTexgtedCostPerMessageTexted = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesTexted = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TxtNFMessagesFaxedTotalCharge = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TxtNFMessagesFaxedIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesFaxedCharged = New System.Windows.Forms.TextBox
        Me.TxtMessagesFaxedCostPerMsgFaxed = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesFaxed = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.GrpMessagedEmailed = New System.Windows.Forms.GroupBox
        Me.TxtNFMessagesEmailedTotalCostCharged = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TxtNFMessagesEmailedIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesEmailedCharged = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesEmailedFCostPerMessageEmailed = New System.Windows.Forms.TextBox
        Me.TxtNFMessagesEmailed = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtNFCallsPatchedTotalCharged = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtNFCallsPatchedIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFCallsPatchedCharged = New System.Windows.Forms.TextBox
        Me.TxtNFCallsPatchedCostPerCall = New System.Windows.Forms.TextBox
        Me.TxtNFCallsPatched = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.GrpCallsAnswered = New System.Windows.Forms.GroupBox
        Me.TxtNFCallsAnsweredTotalCostCharged = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtNFCallsAnsweredIncluded = New System.Windows.Forms.TextBox
        Me.TxtNFCallsAnsweredCharged = New System.Windows.Forms.TextBox
        Me.TxtNFCallsAnsweredCostPerCall = New System.Windows.Forms.TextBox
        Me.TxtNFCallsAnswered = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.GrpHeader = New System.Windows.Forms.GroupBox
        Me.TxtNFMonthlyFee = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.TxtNFAddress4 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TxtNFBillingExtras = New System.Windows.Forms.TextBox
        Me.TxtNFBillingExtrasTotal = New System.Windows.Forms.TextBox
        Me.TxtNFStartDate = New System.Windows.Forms.TextBox
        Me.TxtNFPostCode = New System.Windows.Forms.TextBox
        Me.TxtNFEndDate = New System.Windows.Forms.TextBox
        Me.TxtNFScheme = New System.Windows.Forms.TextBox
        Me.TxtNFNAme = New System.Windows.Forms.TextBox
        Me.TxtNFAddress1 = New System.Windows.Forms.TextBox
        Me.TxtNFAddress2 = New System.Windows.Forms.TextBox
        Me.TxtNFAddress3 = New System.Windows.Forms.TextBox
        Me.TxtNFAccountRef = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupJalmeTor = New System.Windows.Forms.GroupBox
        Me.TxtPaged = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.txtIncluded = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.TxtUD3 = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.txtUD2 = New System.Windows.Forms.TextBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.TxtUD1 = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.GrpFileDtls.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GrpSupplierGeneral.SuspendLayout()
        Me.GrpBoxOutgoingCalls.SuspendLayout()
        Me.GrpOOHCalls.SuspendLayout()
        Me.GrpMessageRelayed.SuspendLayout()
        Me.GrpMessagesTexted.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GrpMessagedEmailed.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GrpCallsAnswered.SuspendLayout()
        Me.GrpHeader.SuspendLayout()
        Me.GroupJalmeTor.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(5, 419)
        Me.GrpFileDtls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpFileDtls.Size = New System.Drawing.Size(1021, 36)
        Me.GrpFileDtls.TabIndex = 140
        Me.GrpFileDtls.TabStop = False
        '
        'BtnBrowseForFile
        '
        Me.BtnBrowseForFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnBrowseForFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBrowseForFile.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowseForFile.Location = New System.Drawing.Point(956, 7)
        Me.BtnBrowseForFile.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnBrowseForFile.Name = "BtnBrowseForFile"
        Me.BtnBrowseForFile.Size = New System.Drawing.Size(56, 25)
        Me.BtnBrowseForFile.TabIndex = 120
        Me.BtnBrowseForFile.Text = "Browse"
        Me.BtnBrowseForFile.UseVisualStyleBackColor = False
        '
        'TxtDefaultLocation
        '
        Me.TxtDefaultLocation.Location = New System.Drawing.Point(349, 9)
        Me.TxtDefaultLocation.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtDefaultLocation.Name = "TxtDefaultLocation"
        Me.TxtDefaultLocation.Size = New System.Drawing.Size(600, 20)
        Me.TxtDefaultLocation.TabIndex = 49
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(220, 13)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(85, 14)
        Me.Label41.TabIndex = 119
        Me.Label41.Text = "Default Location"
        '
        'TxtNoOfHeadingLines
        '
        Me.TxtNoOfHeadingLines.Location = New System.Drawing.Point(150, 9)
        Me.TxtNoOfHeadingLines.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNoOfHeadingLines.Name = "TxtNoOfHeadingLines"
        Me.TxtNoOfHeadingLines.Size = New System.Drawing.Size(28, 20)
        Me.TxtNoOfHeadingLines.TabIndex = 48
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(8, 13)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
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
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(5, 467)
        Me.PnlCommandBoxes.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1021, 33)
        Me.PnlCommandBoxes.TabIndex = 139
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
        'BtnTFCancel
        '
        Me.BtnTFCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnTFCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnTFCancel.Location = New System.Drawing.Point(914, 5)
        Me.BtnTFCancel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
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
        Me.BtnTFSave.Location = New System.Drawing.Point(2, 5)
        Me.BtnTFSave.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnTFSave.Name = "BtnTFSave"
        Me.BtnTFSave.Size = New System.Drawing.Size(97, 25)
        Me.BtnTFSave.TabIndex = 0
        Me.BtnTFSave.Text = "&Save"
        Me.BtnTFSave.UseVisualStyleBackColor = False
        '
        'GrpSupplierGeneral
        '
        Me.GrpSupplierGeneral.BackColor = System.Drawing.Color.White
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpBoxOutgoingCalls)
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpOOHCalls)
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpMessageRelayed)
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpMessagesTexted)
        Me.GrpSupplierGeneral.Controls.Add(Me.GroupBox2)
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpMessagedEmailed)
        Me.GrpSupplierGeneral.Controls.Add(Me.GroupBox1)
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpCallsAnswered)
        Me.GrpSupplierGeneral.Controls.Add(Me.GrpHeader)
        Me.GrpSupplierGeneral.Location = New System.Drawing.Point(7, -2)
        Me.GrpSupplierGeneral.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierGeneral.Name = "GrpSupplierGeneral"
        Me.GrpSupplierGeneral.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierGeneral.Size = New System.Drawing.Size(1019, 364)
        Me.GrpSupplierGeneral.TabIndex = 138
        Me.GrpSupplierGeneral.TabStop = False
        '
        'GrpBoxOutgoingCalls
        '
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.TxtNFOutgoingTotalCharged)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.Label51)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.TxtNFOutgoingIncluded)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.TxtNFOutgoingCharged)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.TxtNFOutgoingCostPerCall)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.TxtNFOutgoingCalls)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.Label52)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.Label53)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.Label54)
        Me.GrpBoxOutgoingCalls.Controls.Add(Me.Label55)
        Me.GrpBoxOutgoingCalls.Location = New System.Drawing.Point(815, 190)
        Me.GrpBoxOutgoingCalls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpBoxOutgoingCalls.Name = "GrpBoxOutgoingCalls"
        Me.GrpBoxOutgoingCalls.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpBoxOutgoingCalls.Size = New System.Drawing.Size(194, 161)
        Me.GrpBoxOutgoingCalls.TabIndex = 140
        Me.GrpBoxOutgoingCalls.TabStop = False
        Me.GrpBoxOutgoingCalls.Text = "Outgoing Calls"
        '
        'TxtNFOutgoingTotalCharged
        '
        Me.TxtNFOutgoingTotalCharged.Location = New System.Drawing.Point(150, 112)
        Me.TxtNFOutgoingTotalCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOutgoingTotalCharged.Name = "TxtNFOutgoingTotalCharged"
        Me.TxtNFOutgoingTotalCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOutgoingTotalCharged.TabIndex = 5
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(10, 120)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(98, 14)
        Me.Label51.TabIndex = 203
        Me.Label51.Text = "Total Cost Charged"
        '
        'TxtNFOutgoingIncluded
        '
        Me.TxtNFOutgoingIncluded.Location = New System.Drawing.Point(150, 44)
        Me.TxtNFOutgoingIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOutgoingIncluded.Name = "TxtNFOutgoingIncluded"
        Me.TxtNFOutgoingIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOutgoingIncluded.TabIndex = 2
        '
        'TxtNFOutgoingCharged
        '
        Me.TxtNFOutgoingCharged.Location = New System.Drawing.Point(150, 67)
        Me.TxtNFOutgoingCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOutgoingCharged.Name = "TxtNFOutgoingCharged"
        Me.TxtNFOutgoingCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOutgoingCharged.TabIndex = 3
        '
        'TxtNFOutgoingCostPerCall
        '
        Me.TxtNFOutgoingCostPerCall.Location = New System.Drawing.Point(150, 90)
        Me.TxtNFOutgoingCostPerCall.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOutgoingCostPerCall.Name = "TxtNFOutgoingCostPerCall"
        Me.TxtNFOutgoingCostPerCall.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOutgoingCostPerCall.TabIndex = 4
        '
        'TxtNFOutgoingCalls
        '
        Me.TxtNFOutgoingCalls.Location = New System.Drawing.Point(150, 21)
        Me.TxtNFOutgoingCalls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOutgoingCalls.Name = "TxtNFOutgoingCalls"
        Me.TxtNFOutgoingCalls.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOutgoingCalls.TabIndex = 1
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(10, 47)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(134, 14)
        Me.Label52.TabIndex = 149
        Me.Label52.Text = "No Outgoing calls included"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(10, 97)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(113, 14)
        Me.Label53.TabIndex = 140
        Me.Label53.Text = "Cost per Outgoing call"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(10, 73)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(110, 14)
        Me.Label54.TabIndex = 138
        Me.Label54.Text = "No Outgoing Charged"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(10, 23)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(104, 14)
        Me.Label55.TabIndex = 137
        Me.Label55.Text = "Outgoing calls made"
        '
        'GrpOOHCalls
        '
        Me.GrpOOHCalls.Controls.Add(Me.TxtNFOOHTotalCharged)
        Me.GrpOOHCalls.Controls.Add(Me.Label45)
        Me.GrpOOHCalls.Controls.Add(Me.TxtNFOOHIncluded)
        Me.GrpOOHCalls.Controls.Add(Me.TxtNFOOHCharged)
        Me.GrpOOHCalls.Controls.Add(Me.TxtNFOOHCostPer)
        Me.GrpOOHCalls.Controls.Add(Me.TxtNFOOH)
        Me.GrpOOHCalls.Controls.Add(Me.Label46)
        Me.GrpOOHCalls.Controls.Add(Me.Label47)
        Me.GrpOOHCalls.Controls.Add(Me.Label48)
        Me.GrpOOHCalls.Controls.Add(Me.Label50)
        Me.GrpOOHCalls.Location = New System.Drawing.Point(815, 7)
        Me.GrpOOHCalls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpOOHCalls.Name = "GrpOOHCalls"
        Me.GrpOOHCalls.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpOOHCalls.Size = New System.Drawing.Size(194, 161)
        Me.GrpOOHCalls.TabIndex = 139
        Me.GrpOOHCalls.TabStop = False
        Me.GrpOOHCalls.Text = "Out of Hour Calls"
        '
        'TxtNFOOHTotalCharged
        '
        Me.TxtNFOOHTotalCharged.Location = New System.Drawing.Point(150, 112)
        Me.TxtNFOOHTotalCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOOHTotalCharged.Name = "TxtNFOOHTotalCharged"
        Me.TxtNFOOHTotalCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOOHTotalCharged.TabIndex = 5
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(10, 119)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(98, 14)
        Me.Label45.TabIndex = 203
        Me.Label45.Text = "Total Cost Charged"
        '
        'TxtNFOOHIncluded
        '
        Me.TxtNFOOHIncluded.Location = New System.Drawing.Point(150, 44)
        Me.TxtNFOOHIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOOHIncluded.Name = "TxtNFOOHIncluded"
        Me.TxtNFOOHIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOOHIncluded.TabIndex = 2
        '
        'TxtNFOOHCharged
        '
        Me.TxtNFOOHCharged.Location = New System.Drawing.Point(150, 67)
        Me.TxtNFOOHCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOOHCharged.Name = "TxtNFOOHCharged"
        Me.TxtNFOOHCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOOHCharged.TabIndex = 3
        '
        'TxtNFOOHCostPer
        '
        Me.TxtNFOOHCostPer.Location = New System.Drawing.Point(150, 90)
        Me.TxtNFOOHCostPer.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOOHCostPer.Name = "TxtNFOOHCostPer"
        Me.TxtNFOOHCostPer.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOOHCostPer.TabIndex = 4
        '
        'TxtNFOOH
        '
        Me.TxtNFOOH.Location = New System.Drawing.Point(150, 21)
        Me.TxtNFOOH.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFOOH.Name = "TxtNFOOH"
        Me.TxtNFOOH.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFOOH.TabIndex = 1
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(10, 48)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(127, 14)
        Me.Label46.TabIndex = 149
        Me.Label46.Text = "No Out of hours included"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(10, 95)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(74, 14)
        Me.Label47.TabIndex = 140
        Me.Label47.Text = "Cost per OOH"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(10, 71)
        Me.Label48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(90, 14)
        Me.Label48.TabIndex = 138
        Me.Label48.Text = "No OOH Charged"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(10, 23)
        Me.Label50.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(93, 14)
        Me.Label50.TabIndex = 137
        Me.Label50.Text = "Out of hours calls"
        '
        'GrpMessageRelayed
        '
        Me.GrpMessageRelayed.Controls.Add(Me.TxtNFMessagesRelayedTotalCost)
        Me.GrpMessageRelayed.Controls.Add(Me.Label37)
        Me.GrpMessageRelayed.Controls.Add(Me.TxtNFMessagesRelayedIncluded)
        Me.GrpMessageRelayed.Controls.Add(Me.TxtMessagesRelayedCharged)
        Me.GrpMessageRelayed.Controls.Add(Me.TxtNFMessagesRelayedCostPer)
        Me.GrpMessageRelayed.Controls.Add(Me.TxtNFMessagesRelayed)
        Me.GrpMessageRelayed.Controls.Add(Me.Label39)
        Me.GrpMessageRelayed.Controls.Add(Me.Label42)
        Me.GrpMessageRelayed.Controls.Add(Me.Label43)
        Me.GrpMessageRelayed.Controls.Add(Me.Label44)
        Me.GrpMessageRelayed.Location = New System.Drawing.Point(608, 190)
        Me.GrpMessageRelayed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpMessageRelayed.Name = "GrpMessageRelayed"
        Me.GrpMessageRelayed.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpMessageRelayed.Size = New System.Drawing.Size(194, 161)
        Me.GrpMessageRelayed.TabIndex = 138
        Me.GrpMessageRelayed.TabStop = False
        Me.GrpMessageRelayed.Text = "Messages Relayed"
        '
        'TxtNFMessagesRelayedTotalCost
        '
        Me.TxtNFMessagesRelayedTotalCost.Location = New System.Drawing.Point(146, 112)
        Me.TxtNFMessagesRelayedTotalCost.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesRelayedTotalCost.Name = "TxtNFMessagesRelayedTotalCost"
        Me.TxtNFMessagesRelayedTotalCost.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesRelayedTotalCost.TabIndex = 5
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 119)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(98, 14)
        Me.Label37.TabIndex = 203
        Me.Label37.Text = "Total Cost Charged"
        '
        'TxtNFMessagesRelayedIncluded
        '
        Me.TxtNFMessagesRelayedIncluded.Location = New System.Drawing.Point(146, 44)
        Me.TxtNFMessagesRelayedIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesRelayedIncluded.Name = "TxtNFMessagesRelayedIncluded"
        Me.TxtNFMessagesRelayedIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesRelayedIncluded.TabIndex = 2
        '
        'TxtMessagesRelayedCharged
        '
        Me.TxtMessagesRelayedCharged.Location = New System.Drawing.Point(146, 67)
        Me.TxtMessagesRelayedCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtMessagesRelayedCharged.Name = "TxtMessagesRelayedCharged"
        Me.TxtMessagesRelayedCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtMessagesRelayedCharged.TabIndex = 3
        '
        'TxtNFMessagesRelayedCostPer
        '
        Me.TxtNFMessagesRelayedCostPer.Location = New System.Drawing.Point(146, 90)
        Me.TxtNFMessagesRelayedCostPer.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesRelayedCostPer.Name = "TxtNFMessagesRelayedCostPer"
        Me.TxtNFMessagesRelayedCostPer.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesRelayedCostPer.TabIndex = 4
        '
        'TxtNFMessagesRelayed
        '
        Me.TxtNFMessagesRelayed.Location = New System.Drawing.Point(146, 21)
        Me.TxtNFMessagesRelayed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesRelayed.Name = "TxtNFMessagesRelayed"
        Me.TxtNFMessagesRelayed.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesRelayed.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(10, 48)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(128, 14)
        Me.Label39.TabIndex = 149
        Me.Label39.Text = "No Msg Relayed Included"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(10, 95)
        Me.Label42.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(113, 14)
        Me.Label42.TabIndex = 140
        Me.Label42.Text = "Cost per Msg Relayed"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(10, 71)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(129, 14)
        Me.Label43.TabIndex = 138
        Me.Label43.Text = "No Msg Relayed Charged"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(10, 23)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(99, 14)
        Me.Label44.TabIndex = 137
        Me.Label44.Text = "Messages Relayed"
        '
        'GrpMessagesTexted
        '
        Me.GrpMessagesTexted.Controls.Add(Me.TxtNFMessagesTextedTotalCostMessageTexted)
        Me.GrpMessagesTexted.Controls.Add(Me.Label32)
        Me.GrpMessagesTexted.Controls.Add(Me.TxtNFMessagesTextedIncluded)
        Me.GrpMessagesTexted.Controls.Add(Me.TxtNFMessagesTextedCharged)
        Me.GrpMessagesTexted.Controls.Add(Me.TxtNFMessagesTexgtedCostPerMessageTexted)
        Me.GrpMessagesTexted.Controls.Add(Me.TxtNFMessagesTexted)
        Me.GrpMessagesTexted.Controls.Add(Me.Label33)
        Me.GrpMessagesTexted.Controls.Add(Me.Label34)
        Me.GrpMessagesTexted.Controls.Add(Me.Label35)
        Me.GrpMessagesTexted.Controls.Add(Me.Label36)
        Me.GrpMessagesTexted.Location = New System.Drawing.Point(608, 7)
        Me.GrpMessagesTexted.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpMessagesTexted.Name = "GrpMessagesTexted"
        Me.GrpMessagesTexted.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpMessagesTexted.Size = New System.Drawing.Size(194, 161)
        Me.GrpMessagesTexted.TabIndex = 137
        Me.GrpMessagesTexted.TabStop = False
        Me.GrpMessagesTexted.Text = "Messages Texted"
        '
        'TxtNFMessagesTextedTotalCostMessageTexted
        '
        Me.TxtNFMessagesTextedTotalCostMessageTexted.Location = New System.Drawing.Point(146, 112)
        Me.TxtNFMessagesTextedTotalCostMessageTexted.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesTextedTotalCostMessageTexted.Name = "TxtNFMessagesTextedTotalCostMessageTexted"
        Me.TxtNFMessagesTextedTotalCostMessageTexted.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesTextedTotalCostMessageTexted.TabIndex = 5
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(10, 119)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(98, 14)
        Me.Label32.TabIndex = 203
        Me.Label32.Text = "Total Cost Charged"
        '
        'TxtNFMessagesTextedIncluded
        '
        Me.TxtNFMessagesTextedIncluded.Location = New System.Drawing.Point(146, 44)
        Me.TxtNFMessagesTextedIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesTextedIncluded.Name = "TxtNFMessagesTextedIncluded"
        Me.TxtNFMessagesTextedIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesTextedIncluded.TabIndex = 2
        '
        'TxtNFMessagesTextedCharged
        '
        Me.TxtNFMessagesTextedCharged.Location = New System.Drawing.Point(146, 67)
        Me.TxtNFMessagesTextedCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesTextedCharged.Name = "TxtNFMessagesTextedCharged"
        Me.TxtNFMessagesTextedCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesTextedCharged.TabIndex = 3
        '
        'TxtNFMessagesTexgtedCostPerMessageTexted
        '
        Me.TxtNFMessagesTexgtedCostPerMessageTexted.Location = New System.Drawing.Point(146, 90)
        Me.TxtNFMessagesTexgtedCostPerMessageTexted.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesTexgtedCostPerMessageTexted.Name = "TxtNFMessagesTexgtedCostPerMessageTexted"
        Me.TxtNFMessagesTexgtedCostPerMessageTexted.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesTexgtedCostPerMessageTexted.TabIndex = 4
        '
        'TxtNFMessagesTexted
        '
        Me.TxtNFMessagesTexted.Location = New System.Drawing.Point(146, 21)
        Me.TxtNFMessagesTexted.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesTexted.Name = "TxtNFMessagesTexted"
        Me.TxtNFMessagesTexted.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesTexted.TabIndex = 1
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 48)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(121, 14)
        Me.Label33.TabIndex = 149
        Me.Label33.Text = "No Msg Texted Included"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(10, 95)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(106, 14)
        Me.Label34.TabIndex = 140
        Me.Label34.Text = "Cost per Msg Texted"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 71)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(122, 14)
        Me.Label35.TabIndex = 138
        Me.Label35.Text = "No Msg Texted Charged"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 23)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(92, 14)
        Me.Label36.TabIndex = 137
        Me.Label36.Text = "Messages Texted"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtNFMessagesFaxedTotalCharge)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.TxtNFMessagesFaxedIncluded)
        Me.GroupBox2.Controls.Add(Me.TxtNFMessagesFaxedCharged)
        Me.GroupBox2.Controls.Add(Me.TxtMessagesFaxedCostPerMsgFaxed)
        Me.GroupBox2.Controls.Add(Me.TxtNFMessagesFaxed)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Location = New System.Drawing.Point(408, 190)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(194, 161)
        Me.GroupBox2.TabIndex = 136
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Messages Faxed"
        '
        'TxtNFMessagesFaxedTotalCharge
        '
        Me.TxtNFMessagesFaxedTotalCharge.Location = New System.Drawing.Point(148, 112)
        Me.TxtNFMessagesFaxedTotalCharge.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesFaxedTotalCharge.Name = "TxtNFMessagesFaxedTotalCharge"
        Me.TxtNFMessagesFaxedTotalCharge.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesFaxedTotalCharge.TabIndex = 5
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 119)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 14)
        Me.Label26.TabIndex = 203
        Me.Label26.Text = "Total Cost Charged"
        '
        'TxtNFMessagesFaxedIncluded
        '
        Me.TxtNFMessagesFaxedIncluded.Location = New System.Drawing.Point(148, 44)
        Me.TxtNFMessagesFaxedIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesFaxedIncluded.Name = "TxtNFMessagesFaxedIncluded"
        Me.TxtNFMessagesFaxedIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesFaxedIncluded.TabIndex = 2
        '
        'TxtNFMessagesFaxedCharged
        '
        Me.TxtNFMessagesFaxedCharged.Location = New System.Drawing.Point(148, 67)
        Me.TxtNFMessagesFaxedCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesFaxedCharged.Name = "TxtNFMessagesFaxedCharged"
        Me.TxtNFMessagesFaxedCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesFaxedCharged.TabIndex = 3
        '
        'TxtMessagesFaxedCostPerMsgFaxed
        '
        Me.TxtMessagesFaxedCostPerMsgFaxed.Location = New System.Drawing.Point(148, 90)
        Me.TxtMessagesFaxedCostPerMsgFaxed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtMessagesFaxedCostPerMsgFaxed.Name = "TxtMessagesFaxedCostPerMsgFaxed"
        Me.TxtMessagesFaxedCostPerMsgFaxed.Size = New System.Drawing.Size(28, 20)
        Me.TxtMessagesFaxedCostPerMsgFaxed.TabIndex = 4
        '
        'TxtNFMessagesFaxed
        '
        Me.TxtNFMessagesFaxed.Location = New System.Drawing.Point(148, 21)
        Me.TxtNFMessagesFaxed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesFaxed.Name = "TxtNFMessagesFaxed"
        Me.TxtNFMessagesFaxed.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesFaxed.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 48)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(119, 14)
        Me.Label27.TabIndex = 149
        Me.Label27.Text = "No Msg Faxed Included"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 95)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(104, 14)
        Me.Label28.TabIndex = 140
        Me.Label28.Text = "Cost per Msg Faxed"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 71)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 14)
        Me.Label29.TabIndex = 138
        Me.Label29.Text = "No Msg Faxed Charged"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 23)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(90, 14)
        Me.Label31.TabIndex = 137
        Me.Label31.Text = "Messages Faxed"
        '
        'GrpMessagedEmailed
        '
        Me.GrpMessagedEmailed.Controls.Add(Me.TxtNFMessagesEmailedTotalCostCharged)
        Me.GrpMessagedEmailed.Controls.Add(Me.Label17)
        Me.GrpMessagedEmailed.Controls.Add(Me.TxtNFMessagesEmailedIncluded)
        Me.GrpMessagedEmailed.Controls.Add(Me.TxtNFMessagesEmailedCharged)
        Me.GrpMessagedEmailed.Controls.Add(Me.TxtNFMessagesEmailedFCostPerMessageEmailed)
        Me.GrpMessagedEmailed.Controls.Add(Me.TxtNFMessagesEmailed)
        Me.GrpMessagedEmailed.Controls.Add(Me.Label19)
        Me.GrpMessagedEmailed.Controls.Add(Me.Label21)
        Me.GrpMessagedEmailed.Controls.Add(Me.Label24)
        Me.GrpMessagedEmailed.Controls.Add(Me.Label25)
        Me.GrpMessagedEmailed.Location = New System.Drawing.Point(408, 7)
        Me.GrpMessagedEmailed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpMessagedEmailed.Name = "GrpMessagedEmailed"
        Me.GrpMessagedEmailed.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpMessagedEmailed.Size = New System.Drawing.Size(194, 161)
        Me.GrpMessagedEmailed.TabIndex = 135
        Me.GrpMessagedEmailed.TabStop = False
        Me.GrpMessagedEmailed.Text = "Messages Emailed"
        '
        'TxtNFMessagesEmailedTotalCostCharged
        '
        Me.TxtNFMessagesEmailedTotalCostCharged.Location = New System.Drawing.Point(148, 112)
        Me.TxtNFMessagesEmailedTotalCostCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesEmailedTotalCostCharged.Name = "TxtNFMessagesEmailedTotalCostCharged"
        Me.TxtNFMessagesEmailedTotalCostCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesEmailedTotalCostCharged.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 119)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(98, 14)
        Me.Label17.TabIndex = 203
        Me.Label17.Text = "Total Cost Charged"
        '
        'TxtNFMessagesEmailedIncluded
        '
        Me.TxtNFMessagesEmailedIncluded.Location = New System.Drawing.Point(148, 44)
        Me.TxtNFMessagesEmailedIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesEmailedIncluded.Name = "TxtNFMessagesEmailedIncluded"
        Me.TxtNFMessagesEmailedIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesEmailedIncluded.TabIndex = 2
        '
        'TxtNFMessagesEmailedCharged
        '
        Me.TxtNFMessagesEmailedCharged.Location = New System.Drawing.Point(148, 67)
        Me.TxtNFMessagesEmailedCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesEmailedCharged.Name = "TxtNFMessagesEmailedCharged"
        Me.TxtNFMessagesEmailedCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesEmailedCharged.TabIndex = 3
        '
        'TxtNFMessagesEmailedFCostPerMessageEmailed
        '
        Me.TxtNFMessagesEmailedFCostPerMessageEmailed.Location = New System.Drawing.Point(148, 90)
        Me.TxtNFMessagesEmailedFCostPerMessageEmailed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesEmailedFCostPerMessageEmailed.Name = "TxtNFMessagesEmailedFCostPerMessageEmailed"
        Me.TxtNFMessagesEmailedFCostPerMessageEmailed.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesEmailedFCostPerMessageEmailed.TabIndex = 4
        '
        'TxtNFMessagesEmailed
        '
        Me.TxtNFMessagesEmailed.Location = New System.Drawing.Point(148, 21)
        Me.TxtNFMessagesEmailed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMessagesEmailed.Name = "TxtNFMessagesEmailed"
        Me.TxtNFMessagesEmailed.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMessagesEmailed.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 48)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 14)
        Me.Label19.TabIndex = 149
        Me.Label19.Text = "No Msg Emailed Included"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 95)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 14)
        Me.Label21.TabIndex = 140
        Me.Label21.Text = "Cost per Msg Emailed"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 71)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(126, 14)
        Me.Label24.TabIndex = 138
        Me.Label24.Text = "No Msg Emailed Charged"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 23)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(96, 14)
        Me.Label25.TabIndex = 137
        Me.Label25.Text = "Messages Emailed"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtNFCallsPatchedTotalCharged)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtNFCallsPatchedIncluded)
        Me.GroupBox1.Controls.Add(Me.TxtNFCallsPatchedCharged)
        Me.GroupBox1.Controls.Add(Me.TxtNFCallsPatchedCostPerCall)
        Me.GroupBox1.Controls.Add(Me.TxtNFCallsPatched)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Location = New System.Drawing.Point(206, 190)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(194, 161)
        Me.GroupBox1.TabIndex = 134
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calls Patched"
        '
        'TxtNFCallsPatchedTotalCharged
        '
        Me.TxtNFCallsPatchedTotalCharged.Location = New System.Drawing.Point(140, 115)
        Me.TxtNFCallsPatchedTotalCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsPatchedTotalCharged.Name = "TxtNFCallsPatchedTotalCharged"
        Me.TxtNFCallsPatchedTotalCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsPatchedTotalCharged.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 120)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 14)
        Me.Label11.TabIndex = 203
        Me.Label11.Text = "Total Cost Charged"
        '
        'TxtNFCallsPatchedIncluded
        '
        Me.TxtNFCallsPatchedIncluded.Location = New System.Drawing.Point(140, 45)
        Me.TxtNFCallsPatchedIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsPatchedIncluded.Name = "TxtNFCallsPatchedIncluded"
        Me.TxtNFCallsPatchedIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsPatchedIncluded.TabIndex = 2
        '
        'TxtNFCallsPatchedCharged
        '
        Me.TxtNFCallsPatchedCharged.Location = New System.Drawing.Point(140, 68)
        Me.TxtNFCallsPatchedCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsPatchedCharged.Name = "TxtNFCallsPatchedCharged"
        Me.TxtNFCallsPatchedCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsPatchedCharged.TabIndex = 3
        '
        'TxtNFCallsPatchedCostPerCall
        '
        Me.TxtNFCallsPatchedCostPerCall.Location = New System.Drawing.Point(140, 91)
        Me.TxtNFCallsPatchedCostPerCall.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsPatchedCostPerCall.Name = "TxtNFCallsPatchedCostPerCall"
        Me.TxtNFCallsPatchedCostPerCall.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsPatchedCostPerCall.TabIndex = 4
        '
        'TxtNFCallsPatched
        '
        Me.TxtNFCallsPatched.Location = New System.Drawing.Point(140, 21)
        Me.TxtNFCallsPatched.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsPatched.Name = "TxtNFCallsPatched"
        Me.TxtNFCallsPatched.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsPatched.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 47)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 14)
        Me.Label12.TabIndex = 149
        Me.Label12.Text = "No Patched Included"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 97)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 14)
        Me.Label14.TabIndex = 140
        Me.Label14.Text = "Cost per call"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 73)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 14)
        Me.Label15.TabIndex = 138
        Me.Label15.Text = "No Patched Charged"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 23)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 14)
        Me.Label16.TabIndex = 137
        Me.Label16.Text = "Calls Patched"
        '
        'GrpCallsAnswered
        '
        Me.GrpCallsAnswered.Controls.Add(Me.TxtNFCallsAnsweredTotalCostCharged)
        Me.GrpCallsAnswered.Controls.Add(Me.Label9)
        Me.GrpCallsAnswered.Controls.Add(Me.TxtNFCallsAnsweredIncluded)
        Me.GrpCallsAnswered.Controls.Add(Me.TxtNFCallsAnsweredCharged)
        Me.GrpCallsAnswered.Controls.Add(Me.TxtNFCallsAnsweredCostPerCall)
        Me.GrpCallsAnswered.Controls.Add(Me.TxtNFCallsAnswered)
        Me.GrpCallsAnswered.Controls.Add(Me.Label13)
        Me.GrpCallsAnswered.Controls.Add(Me.Label20)
        Me.GrpCallsAnswered.Controls.Add(Me.Label22)
        Me.GrpCallsAnswered.Controls.Add(Me.Label23)
        Me.GrpCallsAnswered.Location = New System.Drawing.Point(206, 7)
        Me.GrpCallsAnswered.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpCallsAnswered.Name = "GrpCallsAnswered"
        Me.GrpCallsAnswered.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpCallsAnswered.Size = New System.Drawing.Size(194, 161)
        Me.GrpCallsAnswered.TabIndex = 133
        Me.GrpCallsAnswered.TabStop = False
        Me.GrpCallsAnswered.Text = "Calls Answered"
        '
        'TxtNFCallsAnsweredTotalCostCharged
        '
        Me.TxtNFCallsAnsweredTotalCostCharged.Location = New System.Drawing.Point(140, 112)
        Me.TxtNFCallsAnsweredTotalCostCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsAnsweredTotalCostCharged.Name = "TxtNFCallsAnsweredTotalCostCharged"
        Me.TxtNFCallsAnsweredTotalCostCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsAnsweredTotalCostCharged.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 119)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 14)
        Me.Label9.TabIndex = 203
        Me.Label9.Text = "Total Cost Charged"
        '
        'TxtNFCallsAnsweredIncluded
        '
        Me.TxtNFCallsAnsweredIncluded.Location = New System.Drawing.Point(140, 44)
        Me.TxtNFCallsAnsweredIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsAnsweredIncluded.Name = "TxtNFCallsAnsweredIncluded"
        Me.TxtNFCallsAnsweredIncluded.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsAnsweredIncluded.TabIndex = 2
        '
        'TxtNFCallsAnsweredCharged
        '
        Me.TxtNFCallsAnsweredCharged.Location = New System.Drawing.Point(140, 67)
        Me.TxtNFCallsAnsweredCharged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsAnsweredCharged.Name = "TxtNFCallsAnsweredCharged"
        Me.TxtNFCallsAnsweredCharged.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsAnsweredCharged.TabIndex = 3
        '
        'TxtNFCallsAnsweredCostPerCall
        '
        Me.TxtNFCallsAnsweredCostPerCall.Location = New System.Drawing.Point(140, 90)
        Me.TxtNFCallsAnsweredCostPerCall.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsAnsweredCostPerCall.Name = "TxtNFCallsAnsweredCostPerCall"
        Me.TxtNFCallsAnsweredCostPerCall.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsAnsweredCostPerCall.TabIndex = 4
        '
        'TxtNFCallsAnswered
        '
        Me.TxtNFCallsAnswered.Location = New System.Drawing.Point(140, 21)
        Me.TxtNFCallsAnswered.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFCallsAnswered.Name = "TxtNFCallsAnswered"
        Me.TxtNFCallsAnswered.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFCallsAnswered.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 48)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(117, 14)
        Me.Label13.TabIndex = 149
        Me.Label13.Text = "No Answered Included"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 95)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(67, 14)
        Me.Label20.TabIndex = 140
        Me.Label20.Text = "Cost per call"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 71)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(118, 14)
        Me.Label22.TabIndex = 138
        Me.Label22.Text = "No Answered Charged"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 23)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(84, 14)
        Me.Label23.TabIndex = 137
        Me.Label23.Text = "Calls Answered"
        '
        'GrpHeader
        '
        Me.GrpHeader.Controls.Add(Me.TxtNFMonthlyFee)
        Me.GrpHeader.Controls.Add(Me.Label49)
        Me.GrpHeader.Controls.Add(Me.TxtNFAddress4)
        Me.GrpHeader.Controls.Add(Me.Label30)
        Me.GrpHeader.Controls.Add(Me.TxtNFBillingExtras)
        Me.GrpHeader.Controls.Add(Me.TxtNFBillingExtrasTotal)
        Me.GrpHeader.Controls.Add(Me.TxtNFStartDate)
        Me.GrpHeader.Controls.Add(Me.TxtNFPostCode)
        Me.GrpHeader.Controls.Add(Me.TxtNFEndDate)
        Me.GrpHeader.Controls.Add(Me.TxtNFScheme)
        Me.GrpHeader.Controls.Add(Me.TxtNFNAme)
        Me.GrpHeader.Controls.Add(Me.TxtNFAddress1)
        Me.GrpHeader.Controls.Add(Me.TxtNFAddress2)
        Me.GrpHeader.Controls.Add(Me.TxtNFAddress3)
        Me.GrpHeader.Controls.Add(Me.TxtNFAccountRef)
        Me.GrpHeader.Controls.Add(Me.Label38)
        Me.GrpHeader.Controls.Add(Me.Label18)
        Me.GrpHeader.Controls.Add(Me.Label10)
        Me.GrpHeader.Controls.Add(Me.Label8)
        Me.GrpHeader.Controls.Add(Me.Label7)
        Me.GrpHeader.Controls.Add(Me.Label6)
        Me.GrpHeader.Controls.Add(Me.Label5)
        Me.GrpHeader.Controls.Add(Me.Label4)
        Me.GrpHeader.Controls.Add(Me.Label3)
        Me.GrpHeader.Controls.Add(Me.Label2)
        Me.GrpHeader.Controls.Add(Me.Label1)
        Me.GrpHeader.Location = New System.Drawing.Point(6, 7)
        Me.GrpHeader.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpHeader.Name = "GrpHeader"
        Me.GrpHeader.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpHeader.Size = New System.Drawing.Size(194, 343)
        Me.GrpHeader.TabIndex = 132
        Me.GrpHeader.TabStop = False
        Me.GrpHeader.Text = "General details"
        '
        'TxtNFMonthlyFee
        '
        Me.TxtNFMonthlyFee.Location = New System.Drawing.Point(140, 117)
        Me.TxtNFMonthlyFee.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFMonthlyFee.Name = "TxtNFMonthlyFee"
        Me.TxtNFMonthlyFee.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFMonthlyFee.TabIndex = 5
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(22, 120)
        Me.Label49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(65, 14)
        Me.Label49.TabIndex = 203
        Me.Label49.Text = "Monthly Fee"
        '
        'TxtNFAddress4
        '
        Me.TxtNFAddress4.Location = New System.Drawing.Point(140, 235)
        Me.TxtNFAddress4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFAddress4.Name = "TxtNFAddress4"
        Me.TxtNFAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFAddress4.TabIndex = 10
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(22, 239)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(58, 14)
        Me.Label30.TabIndex = 177
        Me.Label30.Text = "Address 4"
        '
        'TxtNFBillingExtras
        '
        Me.TxtNFBillingExtras.Location = New System.Drawing.Point(140, 282)
        Me.TxtNFBillingExtras.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFBillingExtras.Name = "TxtNFBillingExtras"
        Me.TxtNFBillingExtras.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFBillingExtras.TabIndex = 12
        '
        'TxtNFBillingExtrasTotal
        '
        Me.TxtNFBillingExtrasTotal.Location = New System.Drawing.Point(140, 306)
        Me.TxtNFBillingExtrasTotal.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFBillingExtrasTotal.Name = "TxtNFBillingExtrasTotal"
        Me.TxtNFBillingExtrasTotal.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFBillingExtrasTotal.TabIndex = 13
        '
        'TxtNFStartDate
        '
        Me.TxtNFStartDate.Location = New System.Drawing.Point(140, 45)
        Me.TxtNFStartDate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFStartDate.Name = "TxtNFStartDate"
        Me.TxtNFStartDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFStartDate.TabIndex = 2
        '
        'TxtNFPostCode
        '
        Me.TxtNFPostCode.Location = New System.Drawing.Point(140, 259)
        Me.TxtNFPostCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFPostCode.Name = "TxtNFPostCode"
        Me.TxtNFPostCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFPostCode.TabIndex = 11
        '
        'TxtNFEndDate
        '
        Me.TxtNFEndDate.Location = New System.Drawing.Point(140, 69)
        Me.TxtNFEndDate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFEndDate.Name = "TxtNFEndDate"
        Me.TxtNFEndDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFEndDate.TabIndex = 3
        '
        'TxtNFScheme
        '
        Me.TxtNFScheme.Location = New System.Drawing.Point(140, 92)
        Me.TxtNFScheme.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFScheme.Name = "TxtNFScheme"
        Me.TxtNFScheme.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFScheme.TabIndex = 4
        '
        'TxtNFNAme
        '
        Me.TxtNFNAme.Location = New System.Drawing.Point(140, 140)
        Me.TxtNFNAme.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFNAme.Name = "TxtNFNAme"
        Me.TxtNFNAme.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFNAme.TabIndex = 6
        '
        'TxtNFAddress1
        '
        Me.TxtNFAddress1.Location = New System.Drawing.Point(140, 163)
        Me.TxtNFAddress1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFAddress1.Name = "TxtNFAddress1"
        Me.TxtNFAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFAddress1.TabIndex = 7
        '
        'TxtNFAddress2
        '
        Me.TxtNFAddress2.Location = New System.Drawing.Point(140, 188)
        Me.TxtNFAddress2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFAddress2.Name = "TxtNFAddress2"
        Me.TxtNFAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFAddress2.TabIndex = 8
        '
        'TxtNFAddress3
        '
        Me.TxtNFAddress3.Location = New System.Drawing.Point(140, 211)
        Me.TxtNFAddress3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFAddress3.Name = "TxtNFAddress3"
        Me.TxtNFAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFAddress3.TabIndex = 9
        '
        'TxtNFAccountRef
        '
        Me.TxtNFAccountRef.Location = New System.Drawing.Point(140, 21)
        Me.TxtNFAccountRef.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtNFAccountRef.Name = "TxtNFAccountRef"
        Me.TxtNFAccountRef.Size = New System.Drawing.Size(28, 20)
        Me.TxtNFAccountRef.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(22, 287)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(88, 14)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = "Billing Extras List"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(22, 49)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Start Date"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 310)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Billing Extras Total"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 216)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Address 3"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 191)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Address 2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 168)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Address 1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 145)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 97)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Scheme"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 263)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 14)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "PostCode"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 73)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "End Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Account Reference"
        '
        'GroupJalmeTor
        '
        Me.GroupJalmeTor.Controls.Add(Me.TxtPaged)
        Me.GroupJalmeTor.Controls.Add(Me.Label60)
        Me.GroupJalmeTor.Controls.Add(Me.txtIncluded)
        Me.GroupJalmeTor.Controls.Add(Me.Label59)
        Me.GroupJalmeTor.Controls.Add(Me.TxtUD3)
        Me.GroupJalmeTor.Controls.Add(Me.Label58)
        Me.GroupJalmeTor.Controls.Add(Me.txtUD2)
        Me.GroupJalmeTor.Controls.Add(Me.Label57)
        Me.GroupJalmeTor.Controls.Add(Me.TxtUD1)
        Me.GroupJalmeTor.Controls.Add(Me.Label56)
        Me.GroupJalmeTor.Location = New System.Drawing.Point(6, 369)
        Me.GroupJalmeTor.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupJalmeTor.Name = "GroupJalmeTor"
        Me.GroupJalmeTor.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupJalmeTor.Size = New System.Drawing.Size(1020, 44)
        Me.GroupJalmeTor.TabIndex = 141
        Me.GroupJalmeTor.TabStop = False
        Me.GroupJalmeTor.Text = "JalmeTor Additional Fields"
        Me.GroupJalmeTor.Visible = False
        '
        'TxtPaged
        '
        Me.TxtPaged.Location = New System.Drawing.Point(964, 20)
        Me.TxtPaged.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtPaged.Name = "TxtPaged"
        Me.TxtPaged.Size = New System.Drawing.Size(28, 20)
        Me.TxtPaged.TabIndex = 165
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(830, 23)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(90, 14)
        Me.Label60.TabIndex = 166
        Me.Label60.Text = "Messages Paged"
        '
        'txtIncluded
        '
        Me.txtIncluded.Location = New System.Drawing.Point(755, 16)
        Me.txtIncluded.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtIncluded.Name = "txtIncluded"
        Me.txtIncluded.Size = New System.Drawing.Size(28, 20)
        Me.txtIncluded.TabIndex = 163
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(620, 21)
        Me.Label59.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(73, 14)
        Me.Label59.TabIndex = 164
        Me.Label59.Text = "Included Calls"
        '
        'TxtUD3
        '
        Me.TxtUD3.Location = New System.Drawing.Point(556, 15)
        Me.TxtUD3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtUD3.Name = "TxtUD3"
        Me.TxtUD3.Size = New System.Drawing.Size(28, 20)
        Me.TxtUD3.TabIndex = 161
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(419, 20)
        Me.Label58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(79, 14)
        Me.Label58.TabIndex = 162
        Me.Label58.Text = "User Defined 3"
        '
        'txtUD2
        '
        Me.txtUD2.Location = New System.Drawing.Point(348, 16)
        Me.txtUD2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtUD2.Name = "txtUD2"
        Me.txtUD2.Size = New System.Drawing.Size(28, 20)
        Me.txtUD2.TabIndex = 159
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(218, 21)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(79, 14)
        Me.Label57.TabIndex = 160
        Me.Label57.Text = "User Defined 2"
        '
        'TxtUD1
        '
        Me.TxtUD1.Location = New System.Drawing.Point(146, 21)
        Me.TxtUD1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtUD1.Name = "TxtUD1"
        Me.TxtUD1.Size = New System.Drawing.Size(28, 20)
        Me.TxtUD1.TabIndex = 157
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(29, 25)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(78, 14)
        Me.Label56.TabIndex = 158
        Me.Label56.Text = "User defined 1"
        '
        'frmNCALLStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1033, 502)
        Me.Controls.Add(Me.GroupJalmeTor)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.GrpSupplierGeneral)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNCALLStructure"
        Me.Text = "nCall Structure"
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GrpSupplierGeneral.ResumeLayout(False)
        Me.GrpBoxOutgoingCalls.ResumeLayout(False)
        Me.GrpBoxOutgoingCalls.PerformLayout()
        Me.GrpOOHCalls.ResumeLayout(False)
        Me.GrpOOHCalls.PerformLayout()
        Me.GrpMessageRelayed.ResumeLayout(False)
        Me.GrpMessageRelayed.PerformLayout()
        Me.GrpMessagesTexted.ResumeLayout(False)
        Me.GrpMessagesTexted.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GrpMessagedEmailed.ResumeLayout(False)
        Me.GrpMessagedEmailed.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrpCallsAnswered.ResumeLayout(False)
        Me.GrpCallsAnswered.PerformLayout()
        Me.GrpHeader.ResumeLayout(False)
        Me.GrpHeader.PerformLayout()
        Me.GroupJalmeTor.ResumeLayout(False)
        Me.GroupJalmeTor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
