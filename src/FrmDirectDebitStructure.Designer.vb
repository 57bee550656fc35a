<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmDirectDebitStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDirectDebitStructure))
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
        Me.GrpSupplierGeneral = New System.Windows.Forms.GroupBox()
        Me.ChkBoxImportPayment = New System.Windows.Forms.CheckBox()
        Me.TxtDFAccountRef = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtDFCollectionDate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDFSageBankAccount = New System.Windows.Forms.TextBox()
        Me.TxtDFAmount = New System.Windows.Forms.TextBox()
        Me.TxtDFStatus = New System.Windows.Forms.TextBox()
        Me.TxtDFCommentInvNo = New System.Windows.Forms.TextBox()
        Me.TxtDFClient = New System.Windows.Forms.TextBox()
        Me.TxtDFAccountName = New System.Windows.Forms.TextBox()
        Me.TxtDFPayerName = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrpFileDtls.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GrpSupplierGeneral.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' GrpFileDtls
        ' 
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(5, 340)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 37)
        Me.GrpFileDtls.TabIndex = 137
        Me.GrpFileDtls.TabStop = False
        ' 
        ' BtnBrowseForFile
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
        ' TxtDefaultLocation
        ' 
        Me.TxtDefaultLocation.Location = New System.Drawing.Point(503, 10)
        Me.TxtDefaultLocation.Name = "TxtDefaultLocation"
        Me.TxtDefaultLocation.Size = New System.Drawing.Size(447, 20)
        Me.TxtDefaultLocation.TabIndex = 49
        ' 
        ' Label41
        ' 
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(382, 13)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(85, 14)
        Me.Label41.TabIndex = 119
        Me.Label41.Text = "Default Location"
        ' 
        ' TxtNoOfHeadingLines
        ' 
        Me.TxtNoOfHeadingLines.Location = New System.Drawing.Point(140, 10)
        Me.TxtNoOfHeadingLines.Name = "TxtNoOfHeadingLines"
        Me.TxtNoOfHeadingLines.Size = New System.Drawing.Size(28, 20)
        Me.TxtNoOfHeadingLines.TabIndex = 48
        ' 
        ' Label40
        ' 
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(13, 17)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(106, 14)
        Me.Label40.TabIndex = 117
        Me.Label40.Text = "No Of Heading Lines"
        ' 
        ' PnlCommandBoxes
        ' 
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnRestoreFromFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnStoreToFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnTFCancel)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnTFSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(5, 388)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1046, 32)
        Me.PnlCommandBoxes.TabIndex = 136
        ' 
        ' BtnRestoreFromFile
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
        ' BtnStoreToFile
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
        ' BtnTFCancel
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
        ' BtnTFSave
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
        ' GrpSupplierGeneral
        ' 
        Me.GrpSupplierGeneral.BackColor = System.Drawing.Color.White
        Me.GrpSupplierGeneral.Controls.Add(Me.ChkBoxImportPayment)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFAccountRef)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label9)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFCollectionDate)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label3)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFSageBankAccount)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFAmount)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFStatus)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFCommentInvNo)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFClient)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFAccountName)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtDFPayerName)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label18)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label10)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label6)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label5)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label4)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label2)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label1)
        Me.GrpSupplierGeneral.Location = New System.Drawing.Point(4, 3)
        Me.GrpSupplierGeneral.Name = "GrpSupplierGeneral"
        Me.GrpSupplierGeneral.Size = New System.Drawing.Size(455, 331)
        Me.GrpSupplierGeneral.TabIndex = 135
        Me.GrpSupplierGeneral.TabStop = False
        Me.GrpSupplierGeneral.Text = "Direct Debit Details"
        ' 
        ' ChkBoxImportPayment
        ' 
        Me.ChkBoxImportPayment.AutoSize = True
        Me.ChkBoxImportPayment.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.ChkBoxImportPayment.Location = New System.Drawing.Point(223, 74)
        Me.ChkBoxImportPayment.Name = "ChkBoxImportPayment"
        Me.ChkBoxImportPayment.Size = New System.Drawing.Size(191, 18)
        Me.ChkBoxImportPayment.TabIndex = 161
        Me.ChkBoxImportPayment.Text = "Import Payment if unmatched?       "
        Me.ChkBoxImportPayment.UseVisualStyleBackColor = True
        ' 
        ' TxtDFAccountRef
        ' 
        Me.TxtDFAccountRef.Location = New System.Drawing.Point(182, 22)
        Me.TxtDFAccountRef.Name = "TxtDFAccountRef"
        Me.TxtDFAccountRef.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFAccountRef.TabIndex = 1
        ' 
        ' Label9
        ' 
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 14)
        Me.Label9.TabIndex = 160
        Me.Label9.Text = "Account Reference"
        ' 
        ' TxtDFCollectionDate
        ' 
        Me.TxtDFCollectionDate.Location = New System.Drawing.Point(182, 116)
        Me.TxtDFCollectionDate.Name = "TxtDFCollectionDate"
        Me.TxtDFCollectionDate.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFCollectionDate.TabIndex = 5
        ' 
        ' Label3
        ' 
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 14)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "Collection Date"
        ' 
        ' TxtDFSageBankAccount
        ' 
        Me.TxtDFSageBankAccount.Location = New System.Drawing.Point(364, 22)
        Me.TxtDFSageBankAccount.Name = "TxtDFSageBankAccount"
        Me.TxtDFSageBankAccount.Size = New System.Drawing.Size(49, 20)
        Me.TxtDFSageBankAccount.TabIndex = 11
        ' 
        ' TxtDFAmount
        ' 
        Me.TxtDFAmount.Location = New System.Drawing.Point(182, 69)
        Me.TxtDFAmount.Name = "TxtDFAmount"
        Me.TxtDFAmount.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFAmount.TabIndex = 3
        ' 
        ' TxtDFStatus
        ' 
        Me.TxtDFStatus.Location = New System.Drawing.Point(182, 93)
        Me.TxtDFStatus.Name = "TxtDFStatus"
        Me.TxtDFStatus.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFStatus.TabIndex = 4
        ' 
        ' TxtDFCommentInvNo
        ' 
        Me.TxtDFCommentInvNo.Location = New System.Drawing.Point(182, 140)
        Me.TxtDFCommentInvNo.Name = "TxtDFCommentInvNo"
        Me.TxtDFCommentInvNo.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFCommentInvNo.TabIndex = 6
        ' 
        ' TxtDFClient
        ' 
        Me.TxtDFClient.Location = New System.Drawing.Point(182, 164)
        Me.TxtDFClient.Name = "TxtDFClient"
        Me.TxtDFClient.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFClient.TabIndex = 7
        ' 
        ' TxtDFAccountName
        ' 
        Me.TxtDFAccountName.Location = New System.Drawing.Point(182, 187)
        Me.TxtDFAccountName.Name = "TxtDFAccountName"
        Me.TxtDFAccountName.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFAccountName.TabIndex = 8
        ' 
        ' TxtDFPayerName
        ' 
        Me.TxtDFPayerName.Location = New System.Drawing.Point(182, 45)
        Me.TxtDFPayerName.Name = "TxtDFPayerName"
        Me.TxtDFPayerName.Size = New System.Drawing.Size(28, 20)
        Me.TxtDFPayerName.TabIndex = 2
        ' 
        ' Label18
        ' 
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(39, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Amount"
        ' 
        ' Label10
        ' 
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(223, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Sage Bank Account"
        ' 
        ' Label6
        ' 
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "Account Name"
        ' 
        ' Label5
        ' 
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Client"
        ' 
        ' Label4
        ' 
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Invoice No"
        ' 
        ' Label2
        ' 
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Status"
        ' 
        ' Label1
        ' 
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Payer Name"
        ' 
        ' FrmDirectDebitStructure
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6F, 14F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1051, 425)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Controls.Add(Me.GrpSupplierGeneral)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDirectDebitStructure"
        Me.Text = "Direct Debit File Structure"
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GrpSupplierGeneral.ResumeLayout(False)
        Me.GrpSupplierGeneral.PerformLayout()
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
    Friend WithEvents BtnTFSave As Button
    Friend WithEvents GrpSupplierGeneral As GroupBox
    Public WithEvents TxtDFAccountRef As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtDFCollectionDate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TxtDFSageBankAccount As TextBox
    Friend WithEvents TxtDFAmount As TextBox
    Friend WithEvents TxtDFStatus As TextBox
    Friend WithEvents TxtDFCommentInvNo As TextBox
    Friend WithEvents TxtDFClient As TextBox
    Friend WithEvents TxtDFAccountName As TextBox
    Public WithEvents TxtDFPayerName As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ChkBoxImportPayment As CheckBox
End Class
