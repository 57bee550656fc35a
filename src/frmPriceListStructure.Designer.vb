<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPriceListStructure
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPriceListStructure))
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
        Me.BtnPLSave = New System.Windows.Forms.Button()
        Me.GrpTransactionDetails = New System.Windows.Forms.GroupBox()
        Me.TxtPLCurrency = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPLCustomerCode = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtPLProductCode = New System.Windows.Forms.TextBox()
        Me.TxtPLPrice = New System.Windows.Forms.TextBox()
        Me.TxtPLPriceListCode = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrpFileDtls.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GrpTransactionDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(9, 346)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 37)
        Me.GrpFileDtls.TabIndex = 140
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
        Me.PnlCommandBoxes.Controls.Add(Me.BtnPLSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(9, 393)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1046, 32)
        Me.PnlCommandBoxes.TabIndex = 139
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
        'BtnPLSave
        '
        Me.BtnPLSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnPLSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPLSave.Location = New System.Drawing.Point(3, 3)
        Me.BtnPLSave.Name = "BtnPLSave"
        Me.BtnPLSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnPLSave.TabIndex = 0
        Me.BtnPLSave.Text = "&Save"
        Me.BtnPLSave.UseVisualStyleBackColor = False
        '
        'GrpTransactionDetails
        '
        Me.GrpTransactionDetails.BackColor = System.Drawing.Color.White
        Me.GrpTransactionDetails.Controls.Add(Me.TxtPLCurrency)
        Me.GrpTransactionDetails.Controls.Add(Me.Label3)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtPLCustomerCode)
        Me.GrpTransactionDetails.Controls.Add(Me.Label9)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtPLProductCode)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtPLPrice)
        Me.GrpTransactionDetails.Controls.Add(Me.TxtPLPriceListCode)
        Me.GrpTransactionDetails.Controls.Add(Me.Label18)
        Me.GrpTransactionDetails.Controls.Add(Me.Label2)
        Me.GrpTransactionDetails.Controls.Add(Me.Label1)
        Me.GrpTransactionDetails.Location = New System.Drawing.Point(8, 9)
        Me.GrpTransactionDetails.Name = "GrpTransactionDetails"
        Me.GrpTransactionDetails.Size = New System.Drawing.Size(1040, 331)
        Me.GrpTransactionDetails.TabIndex = 138
        Me.GrpTransactionDetails.TabStop = False
        '
        'TxtPLCurrency
        '
        Me.TxtPLCurrency.Location = New System.Drawing.Point(182, 120)
        Me.TxtPLCurrency.Name = "TxtPLCurrency"
        Me.TxtPLCurrency.Size = New System.Drawing.Size(28, 20)
        Me.TxtPLCurrency.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 14)
        Me.Label3.TabIndex = 162
        Me.Label3.Text = "Currency"
        '
        'TxtPLCustomerCode
        '
        Me.TxtPLCustomerCode.Location = New System.Drawing.Point(182, 22)
        Me.TxtPLCustomerCode.Name = "TxtPLCustomerCode"
        Me.TxtPLCustomerCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtPLCustomerCode.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 14)
        Me.Label9.TabIndex = 160
        Me.Label9.Text = "Customer Code"
        '
        'TxtPLProductCode
        '
        Me.TxtPLProductCode.Location = New System.Drawing.Point(182, 69)
        Me.TxtPLProductCode.Name = "TxtPLProductCode"
        Me.TxtPLProductCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtPLProductCode.TabIndex = 3
        '
        'TxtPLPrice
        '
        Me.TxtPLPrice.Location = New System.Drawing.Point(182, 93)
        Me.TxtPLPrice.Name = "TxtPLPrice"
        Me.TxtPLPrice.Size = New System.Drawing.Size(28, 20)
        Me.TxtPLPrice.TabIndex = 4
        '
        'TxtPLPriceListCode
        '
        Me.TxtPLPriceListCode.Location = New System.Drawing.Point(182, 45)
        Me.TxtPLPriceListCode.Name = "TxtPLPriceListCode"
        Me.TxtPLPriceListCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtPLPriceListCode.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(39, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Product"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Price"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Price List Code"
        '
        'frmPriceListStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1053, 434)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.GrpTransactionDetails)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPriceListStructure"
        Me.Text = "Price List Structure"
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GrpTransactionDetails.ResumeLayout(False)
        Me.GrpTransactionDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpFileDtls As GroupBox
    Friend WithEvents BtnBrowseForFile As Button
    Friend WithEvents TxtDefaultLocation As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents TxtNoOfHeadingLines As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents PnlCommandBoxes As Panel
    Friend WithEvents BtnRestoreFromFile As Button
    Friend WithEvents BtnStoreToFile As Button
    Friend WithEvents BtnTFCancel As Button
    Friend WithEvents BtnPLSave As Button
    Friend WithEvents GrpTransactionDetails As GroupBox
    Public WithEvents TxtPLCustomerCode As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtPLProductCode As TextBox
    Friend WithEvents TxtPLPrice As TextBox
    Public WithEvents TxtPLPriceListCode As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtPLCurrency As TextBox
    Friend WithEvents Label3 As Label
End Class
