<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPOInvoiceStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOInvoiceStructure))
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
        Me.TxtIFLineVATValue = New System.Windows.Forms.TextBox()
        Me.TxtIFLineNominalCode = New System.Windows.Forms.TextBox()
        Me.TxtIFLineQuantity = New System.Windows.Forms.TextBox()
        Me.TxtIFLineUnitPrice = New System.Windows.Forms.TextBox()
        Me.TxtIFLineDiscountValue = New System.Windows.Forms.TextBox()
        Me.TxtIFLineDiscountPercentage = New System.Windows.Forms.TextBox()
        Me.TxtIFLineProductCode = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GrpHeaderAndOrderDetails = New System.Windows.Forms.GroupBox()
        Me.TxtPONo = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtIFDate = New System.Windows.Forms.TextBox()
        Me.TxtIFInvoiceNo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GrpFileDtls.SuspendLayout
        Me.PnlCommandBoxes.SuspendLayout
        Me.GrpLineDetails.SuspendLayout
        Me.GrpHeaderAndOrderDetails.SuspendLayout
        Me.SuspendLayout
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(12, 363)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1047, 37)
        Me.GrpFileDtls.TabIndex = 140
        Me.GrpFileDtls.TabStop = false
        '
        'BtnBrowseForFile
        '
        Me.BtnBrowseForFile.BackColor = System.Drawing.Color.White
        Me.BtnBrowseForFile.ForeColor = System.Drawing.Color.Black
        Me.BtnBrowseForFile.Location = New System.Drawing.Point(956, 6)
        Me.BtnBrowseForFile.Name = "BtnBrowseForFile"
        Me.BtnBrowseForFile.Size = New System.Drawing.Size(56, 25)
        Me.BtnBrowseForFile.TabIndex = 120
        Me.BtnBrowseForFile.Text = "Browse"
        Me.BtnBrowseForFile.UseVisualStyleBackColor = false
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
        Me.Label41.AutoSize = true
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
        Me.Label40.AutoSize = true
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
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(12, 410)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1047, 32)
        Me.PnlCommandBoxes.TabIndex = 139
        '
        'BtnRestoreFromFile
        '
        Me.BtnRestoreFromFile.Location = New System.Drawing.Point(626, 4)
        Me.BtnRestoreFromFile.Name = "BtnRestoreFromFile"
        Me.BtnRestoreFromFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnRestoreFromFile.TabIndex = 3
        Me.BtnRestoreFromFile.Text = "Restore From file"
        Me.BtnRestoreFromFile.UseVisualStyleBackColor = true
        '
        'BtnStoreToFile
        '
        Me.BtnStoreToFile.Location = New System.Drawing.Point(320, 3)
        Me.BtnStoreToFile.Name = "BtnStoreToFile"
        Me.BtnStoreToFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnStoreToFile.TabIndex = 2
        Me.BtnStoreToFile.Text = "Store To File"
        Me.BtnStoreToFile.UseVisualStyleBackColor = true
        '
        'BtnTFCancel
        '
        Me.BtnTFCancel.Location = New System.Drawing.Point(3, 4)
        Me.BtnTFCancel.Name = "BtnTFCancel"
        Me.BtnTFCancel.Size = New System.Drawing.Size(104, 25)
        Me.BtnTFCancel.TabIndex = 1
        Me.BtnTFCancel.Text = "&Cancel"
        Me.BtnTFCancel.UseVisualStyleBackColor = true
        '
        'BtnTFSave
        '
        Me.BtnTFSave.BackColor = System.Drawing.Color.White
        Me.BtnTFSave.Location = New System.Drawing.Point(939, 3)
        Me.BtnTFSave.Name = "BtnTFSave"
        Me.BtnTFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnTFSave.TabIndex = 0
        Me.BtnTFSave.Text = "&Save"
        Me.BtnTFSave.UseVisualStyleBackColor = false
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
        Me.GrpLineDetails.Location = New System.Drawing.Point(263, 17)
        Me.GrpLineDetails.Name = "GrpLineDetails"
        Me.GrpLineDetails.Size = New System.Drawing.Size(381, 349)
        Me.GrpLineDetails.TabIndex = 138
        Me.GrpLineDetails.TabStop = false
        Me.GrpLineDetails.Text = "Invoice Grouping"
        '
        'TxtIFGrouping5
        '
        Me.TxtIFGrouping5.Location = New System.Drawing.Point(127, 113)
        Me.TxtIFGrouping5.Name = "TxtIFGrouping5"
        Me.TxtIFGrouping5.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping5.TabIndex = 59
        '
        'TxtIFGrouping1
        '
        Me.TxtIFGrouping1.Location = New System.Drawing.Point(127, 14)
        Me.TxtIFGrouping1.Name = "TxtIFGrouping1"
        Me.TxtIFGrouping1.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping1.TabIndex = 55
        '
        'TxtIFGrouping2
        '
        Me.TxtIFGrouping2.Location = New System.Drawing.Point(127, 40)
        Me.TxtIFGrouping2.Name = "TxtIFGrouping2"
        Me.TxtIFGrouping2.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping2.TabIndex = 56
        '
        'TxtIFGrouping3
        '
        Me.TxtIFGrouping3.Location = New System.Drawing.Point(127, 64)
        Me.TxtIFGrouping3.Name = "TxtIFGrouping3"
        Me.TxtIFGrouping3.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping3.TabIndex = 57
        '
        'TxtIFGrouping4
        '
        Me.TxtIFGrouping4.Location = New System.Drawing.Point(127, 88)
        Me.TxtIFGrouping4.Name = "TxtIFGrouping4"
        Me.TxtIFGrouping4.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFGrouping4.TabIndex = 58
        '
        'Label50
        '
        Me.Label50.AutoSize = true
        Me.Label50.Location = New System.Drawing.Point(6, 121)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(97, 14)
        Me.Label50.TabIndex = 148
        Me.Label50.Text = "Invoice Grouping 5"
        '
        'Label58
        '
        Me.Label58.AutoSize = true
        Me.Label58.Location = New System.Drawing.Point(6, 96)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(97, 14)
        Me.Label58.TabIndex = 147
        Me.Label58.Text = "Invoice Grouping 4"
        '
        'Label63
        '
        Me.Label63.AutoSize = true
        Me.Label63.Location = New System.Drawing.Point(6, 71)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(97, 14)
        Me.Label63.TabIndex = 146
        Me.Label63.Text = "Invoice Grouping 3"
        '
        'Label64
        '
        Me.Label64.AutoSize = true
        Me.Label64.Location = New System.Drawing.Point(6, 47)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(97, 14)
        Me.Label64.TabIndex = 145
        Me.Label64.Text = "Invoice Grouping 2"
        '
        'Label65
        '
        Me.Label65.AutoSize = true
        Me.Label65.Location = New System.Drawing.Point(6, 22)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(97, 14)
        Me.Label65.TabIndex = 144
        Me.Label65.Text = "Invoice Grouping 1"
        '
        'TxtIFLineVATValue
        '
        Me.TxtIFLineVATValue.Location = New System.Drawing.Point(159, 223)
        Me.TxtIFLineVATValue.Name = "TxtIFLineVATValue"
        Me.TxtIFLineVATValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineVATValue.TabIndex = 47
        '
        'TxtIFLineNominalCode
        '
        Me.TxtIFLineNominalCode.Location = New System.Drawing.Point(159, 248)
        Me.TxtIFLineNominalCode.Name = "TxtIFLineNominalCode"
        Me.TxtIFLineNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineNominalCode.TabIndex = 48
        '
        'TxtIFLineQuantity
        '
        Me.TxtIFLineQuantity.Location = New System.Drawing.Point(160, 118)
        Me.TxtIFLineQuantity.Name = "TxtIFLineQuantity"
        Me.TxtIFLineQuantity.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineQuantity.TabIndex = 43
        '
        'TxtIFLineUnitPrice
        '
        Me.TxtIFLineUnitPrice.Location = New System.Drawing.Point(160, 145)
        Me.TxtIFLineUnitPrice.Name = "TxtIFLineUnitPrice"
        Me.TxtIFLineUnitPrice.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineUnitPrice.TabIndex = 44
        '
        'TxtIFLineDiscountValue
        '
        Me.TxtIFLineDiscountValue.Location = New System.Drawing.Point(160, 173)
        Me.TxtIFLineDiscountValue.Name = "TxtIFLineDiscountValue"
        Me.TxtIFLineDiscountValue.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDiscountValue.TabIndex = 45
        '
        'TxtIFLineDiscountPercentage
        '
        Me.TxtIFLineDiscountPercentage.Location = New System.Drawing.Point(159, 198)
        Me.TxtIFLineDiscountPercentage.Name = "TxtIFLineDiscountPercentage"
        Me.TxtIFLineDiscountPercentage.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineDiscountPercentage.TabIndex = 46
        '
        'TxtIFLineProductCode
        '
        Me.TxtIFLineProductCode.Location = New System.Drawing.Point(160, 92)
        Me.TxtIFLineProductCode.Name = "TxtIFLineProductCode"
        Me.TxtIFLineProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFLineProductCode.TabIndex = 36
        '
        'Label16
        '
        Me.Label16.AutoSize = true
        Me.Label16.Location = New System.Drawing.Point(40, 255)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 14)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Nominal Code"
        '
        'Label17
        '
        Me.Label17.AutoSize = true
        Me.Label17.Location = New System.Drawing.Point(40, 230)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 14)
        Me.Label17.TabIndex = 114
        Me.Label17.Text = "VAT value"
        '
        'Label19
        '
        Me.Label19.AutoSize = true
        Me.Label19.Location = New System.Drawing.Point(40, 206)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 14)
        Me.Label19.TabIndex = 113
        Me.Label19.Text = "Discount %"
        '
        'Label20
        '
        Me.Label20.AutoSize = true
        Me.Label20.Location = New System.Drawing.Point(40, 181)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(79, 14)
        Me.Label20.TabIndex = 112
        Me.Label20.Text = "Discount Value"
        '
        'Label21
        '
        Me.Label21.AutoSize = true
        Me.Label21.Location = New System.Drawing.Point(40, 154)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 14)
        Me.Label21.TabIndex = 111
        Me.Label21.Text = "Unit Price"
        '
        'Label22
        '
        Me.Label22.AutoSize = true
        Me.Label22.Location = New System.Drawing.Point(39, 126)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 14)
        Me.Label22.TabIndex = 110
        Me.Label22.Text = "Quantity Invoiced"
        '
        'Label26
        '
        Me.Label26.AutoSize = true
        Me.Label26.Location = New System.Drawing.Point(39, 101)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(101, 14)
        Me.Label26.TabIndex = 106
        Me.Label26.Text = "Product Description"
        '
        'GrpHeaderAndOrderDetails
        '
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtPONo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label42)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFDate)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFInvoiceNo)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label4)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label2)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label26)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineProductCode)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label22)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineQuantity)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label21)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineUnitPrice)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label20)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label19)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label17)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.Label16)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineDiscountPercentage)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineDiscountValue)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineNominalCode)
        Me.GrpHeaderAndOrderDetails.Controls.Add(Me.TxtIFLineVATValue)
        Me.GrpHeaderAndOrderDetails.Location = New System.Drawing.Point(12, 13)
        Me.GrpHeaderAndOrderDetails.Name = "GrpHeaderAndOrderDetails"
        Me.GrpHeaderAndOrderDetails.Size = New System.Drawing.Size(234, 350)
        Me.GrpHeaderAndOrderDetails.TabIndex = 136
        Me.GrpHeaderAndOrderDetails.TabStop = false
        Me.GrpHeaderAndOrderDetails.Text = "Header and Order Details"
        '
        'TxtPONo
        '
        Me.TxtPONo.Location = New System.Drawing.Point(160, 67)
        Me.TxtPONo.Name = "TxtPONo"
        Me.TxtPONo.Size = New System.Drawing.Size(28, 20)
        Me.TxtPONo.TabIndex = 212
        '
        'Label42
        '
        Me.Label42.AutoSize = true
        Me.Label42.Location = New System.Drawing.Point(40, 70)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(61, 14)
        Me.Label42.TabIndex = 213
        Me.Label42.Text = "PO Number"
        '
        'TxtIFDate
        '
        Me.TxtIFDate.Location = New System.Drawing.Point(160, 43)
        Me.TxtIFDate.Name = "TxtIFDate"
        Me.TxtIFDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFDate.TabIndex = 2
        '
        'TxtIFInvoiceNo
        '
        Me.TxtIFInvoiceNo.Location = New System.Drawing.Point(160, 18)
        Me.TxtIFInvoiceNo.Name = "TxtIFInvoiceNo"
        Me.TxtIFInvoiceNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtIFInvoiceNo.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(40, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Invoice No"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(40, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Invoice Date"
        '
        'frmPOInvoiceStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 14!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1093, 456)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.GrpLineDetails)
        Me.Controls.Add(Me.GrpHeaderAndOrderDetails)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmPOInvoiceStructure"
        Me.Text = "Purchase Order Invoice Structure"
        Me.GrpFileDtls.ResumeLayout(false)
        Me.GrpFileDtls.PerformLayout
        Me.PnlCommandBoxes.ResumeLayout(false)
        Me.GrpLineDetails.ResumeLayout(false)
        Me.GrpLineDetails.PerformLayout
        Me.GrpHeaderAndOrderDetails.ResumeLayout(false)
        Me.GrpHeaderAndOrderDetails.PerformLayout
        Me.ResumeLayout(false)

End Sub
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
    Friend WithEvents GrpLineDetails As System.Windows.Forms.GroupBox
    Friend WithEvents TxtIFGrouping5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFGrouping1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFGrouping2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFGrouping3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFGrouping4 As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TxtIFLineVATValue As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFLineNominalCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFLineQuantity As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFLineUnitPrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFLineDiscountValue As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFLineDiscountPercentage As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFLineProductCode As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GrpHeaderAndOrderDetails As System.Windows.Forms.GroupBox
    Friend WithEvents TxtPONo As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtIFDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtIFInvoiceNo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
