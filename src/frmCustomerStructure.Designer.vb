<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomerStructure))
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnRestoreFromFile = New System.Windows.Forms.Button()
        Me.BtnStoreToFile = New System.Windows.Forms.Button()
        Me.BtnSFCancel = New System.Windows.Forms.Button()
        Me.BtnCFSave = New System.Windows.Forms.Button()
        Me.GrpSupplierGeneral = New System.Windows.Forms.GroupBox()
        Me.TxtCFSendViaEmail = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtCFEmail3 = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtCFEmail2 = New System.Windows.Forms.TextBox()
        Me.TxtCFVatREgistration = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtCFWebsite = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtCFTradeContact = New System.Windows.Forms.TextBox()
        Me.TxtCFPhone1 = New System.Windows.Forms.TextBox()
        Me.TxtCFPhone2 = New System.Windows.Forms.TextBox()
        Me.TxtCFFax = New System.Windows.Forms.TextBox()
        Me.TxtCFAccountName = New System.Windows.Forms.TextBox()
        Me.TxtCFContactName = New System.Windows.Forms.TextBox()
        Me.TxtCFStreet1 = New System.Windows.Forms.TextBox()
        Me.TxtCFStreet2 = New System.Windows.Forms.TextBox()
        Me.TxtCFTown = New System.Windows.Forms.TextBox()
        Me.TxtCFEmail = New System.Windows.Forms.TextBox()
        Me.TxtCFCounty = New System.Windows.Forms.TextBox()
        Me.TxtCFPostCode = New System.Windows.Forms.TextBox()
        Me.TxtCFCountryCode = New System.Windows.Forms.TextBox()
        Me.TxtCFSageAccountREf = New System.Windows.Forms.TextBox()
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
        Me.TxtCFAnalysis2 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtCFAnalysis3 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtCFAnalysis1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtCFCurrencyCode = New System.Windows.Forms.TextBox()
        Me.TxtCFCreditLimit = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GrpSupplierBank = New System.Windows.Forms.GroupBox()
        Me.TxtCFBankAccountName = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtCFBankRef3 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankBicSwift = New System.Windows.Forms.TextBox()
        Me.TxtCFIBAN = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddRef1 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddRef2 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankName = New System.Windows.Forms.TextBox()
        Me.TxtCFBankSortCode = New System.Windows.Forms.TextBox()
        Me.TxtCFBankRollNumber = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddress4 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAddress5 = New System.Windows.Forms.TextBox()
        Me.TxtCFBankAccountNumber = New System.Windows.Forms.TextBox()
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
        Me.GrpFileDtls = New System.Windows.Forms.GroupBox()
        Me.BtnBrowseForFile = New System.Windows.Forms.Button()
        Me.TxtDefaultLocation = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtNoOfHeadingLines = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtCFDefaultNominal = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TxtCFUseDefaultNominalCode = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TxtCFDefaultTaxCode = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TxtCFDepartment = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TxtCFUseDefaultTaxforPurchases = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtCFPaymentDue = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtCFTermsAgreed = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GrpSupplierGeneral.SuspendLayout()
        Me.GrpSupplierBank.SuspendLayout()
        Me.GrpFileDtls.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnRestoreFromFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnStoreToFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnSFCancel)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnCFSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(2, 395)
        Me.PnlCommandBoxes.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1046, 33)
        Me.PnlCommandBoxes.TabIndex = 9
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
        'BtnSFCancel
        '
        Me.BtnSFCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnSFCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSFCancel.Location = New System.Drawing.Point(935, 5)
        Me.BtnSFCancel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnSFCancel.Name = "BtnSFCancel"
        Me.BtnSFCancel.Size = New System.Drawing.Size(104, 25)
        Me.BtnSFCancel.TabIndex = 1
        Me.BtnSFCancel.Text = "&Cancel"
        Me.BtnSFCancel.UseVisualStyleBackColor = False
        '
        'BtnCFSave
        '
        Me.BtnCFSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnCFSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCFSave.Location = New System.Drawing.Point(2, 3)
        Me.BtnCFSave.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.BtnCFSave.Name = "BtnCFSave"
        Me.BtnCFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnCFSave.TabIndex = 0
        Me.BtnCFSave.Text = "&Save"
        Me.BtnCFSave.UseVisualStyleBackColor = False
        '
        'GrpSupplierGeneral
        '
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFSendViaEmail)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label36)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFEmail3)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label52)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFEmail2)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFVatREgistration)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label30)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label51)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFWebsite)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label29)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFTradeContact)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFPhone1)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFPhone2)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFFax)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFAccountName)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFContactName)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFStreet1)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFStreet2)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFTown)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFEmail)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFCounty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFPostCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFCountryCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtCFSageAccountREf)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label38)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label18)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label13)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label11)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label10)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label8)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label9)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label7)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label6)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label5)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label4)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label3)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label2)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label1)
        Me.GrpSupplierGeneral.Location = New System.Drawing.Point(2, 0)
        Me.GrpSupplierGeneral.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierGeneral.Name = "GrpSupplierGeneral"
        Me.GrpSupplierGeneral.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierGeneral.Size = New System.Drawing.Size(350, 343)
        Me.GrpSupplierGeneral.TabIndex = 127
        Me.GrpSupplierGeneral.TabStop = False
        Me.GrpSupplierGeneral.Text = "General Details"
        '
        'TxtCFSendViaEmail
        '
        Me.TxtCFSendViaEmail.Location = New System.Drawing.Point(299, 146)
        Me.TxtCFSendViaEmail.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFSendViaEmail.Name = "TxtCFSendViaEmail"
        Me.TxtCFSendViaEmail.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFSendViaEmail.TabIndex = 20
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(198, 151)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(78, 14)
        Me.Label36.TabIndex = 187
        Me.Label36.Text = "Send Via Email"
        '
        'TxtCFEmail3
        '
        Me.TxtCFEmail3.Location = New System.Drawing.Point(299, 120)
        Me.TxtCFEmail3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFEmail3.Name = "TxtCFEmail3"
        Me.TxtCFEmail3.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFEmail3.TabIndex = 19
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(198, 126)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 14)
        Me.Label52.TabIndex = 185
        Me.Label52.Text = "Email 3"
        '
        'TxtCFEmail2
        '
        Me.TxtCFEmail2.Location = New System.Drawing.Point(299, 96)
        Me.TxtCFEmail2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFEmail2.Name = "TxtCFEmail2"
        Me.TxtCFEmail2.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFEmail2.TabIndex = 18
        '
        'TxtCFVatREgistration
        '
        Me.TxtCFVatREgistration.Location = New System.Drawing.Point(140, 211)
        Me.TxtCFVatREgistration.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFVatREgistration.Name = "TxtCFVatREgistration"
        Me.TxtCFVatREgistration.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFVatREgistration.TabIndex = 10
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(40, 216)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(87, 14)
        Me.Label30.TabIndex = 177
        Me.Label30.Text = "VAT Registration"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(198, 101)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(40, 14)
        Me.Label51.TabIndex = 183
        Me.Label51.Text = "Email 2"
        '
        'TxtCFWebsite
        '
        Me.TxtCFWebsite.Location = New System.Drawing.Point(299, 47)
        Me.TxtCFWebsite.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFWebsite.Name = "TxtCFWebsite"
        Me.TxtCFWebsite.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFWebsite.TabIndex = 16
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(198, 51)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(46, 14)
        Me.Label29.TabIndex = 175
        Me.Label29.Text = "Website"
        '
        'TxtCFTradeContact
        '
        Me.TxtCFTradeContact.Location = New System.Drawing.Point(140, 259)
        Me.TxtCFTradeContact.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFTradeContact.Name = "TxtCFTradeContact"
        Me.TxtCFTradeContact.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFTradeContact.TabIndex = 12
        '
        'TxtCFPhone1
        '
        Me.TxtCFPhone1.Location = New System.Drawing.Point(140, 282)
        Me.TxtCFPhone1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFPhone1.Name = "TxtCFPhone1"
        Me.TxtCFPhone1.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFPhone1.TabIndex = 13
        '
        'TxtCFPhone2
        '
        Me.TxtCFPhone2.Location = New System.Drawing.Point(140, 306)
        Me.TxtCFPhone2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFPhone2.Name = "TxtCFPhone2"
        Me.TxtCFPhone2.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFPhone2.TabIndex = 14
        '
        'TxtCFFax
        '
        Me.TxtCFFax.Location = New System.Drawing.Point(299, 21)
        Me.TxtCFFax.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFFax.Name = "TxtCFFax"
        Me.TxtCFFax.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFFax.TabIndex = 15
        '
        'TxtCFAccountName
        '
        Me.TxtCFAccountName.Location = New System.Drawing.Point(140, 45)
        Me.TxtCFAccountName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFAccountName.Name = "TxtCFAccountName"
        Me.TxtCFAccountName.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFAccountName.TabIndex = 2
        '
        'TxtCFContactName
        '
        Me.TxtCFContactName.Location = New System.Drawing.Point(140, 235)
        Me.TxtCFContactName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFContactName.Name = "TxtCFContactName"
        Me.TxtCFContactName.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFContactName.TabIndex = 11
        '
        'TxtCFStreet1
        '
        Me.TxtCFStreet1.Location = New System.Drawing.Point(140, 69)
        Me.TxtCFStreet1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFStreet1.Name = "TxtCFStreet1"
        Me.TxtCFStreet1.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFStreet1.TabIndex = 4
        '
        'TxtCFStreet2
        '
        Me.TxtCFStreet2.Location = New System.Drawing.Point(140, 92)
        Me.TxtCFStreet2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFStreet2.Name = "TxtCFStreet2"
        Me.TxtCFStreet2.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFStreet2.TabIndex = 5
        '
        'TxtCFTown
        '
        Me.TxtCFTown.Location = New System.Drawing.Point(140, 117)
        Me.TxtCFTown.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFTown.Name = "TxtCFTown"
        Me.TxtCFTown.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFTown.TabIndex = 6
        '
        'TxtCFEmail
        '
        Me.TxtCFEmail.Location = New System.Drawing.Point(299, 71)
        Me.TxtCFEmail.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFEmail.Name = "TxtCFEmail"
        Me.TxtCFEmail.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFEmail.TabIndex = 17
        '
        'TxtCFCounty
        '
        Me.TxtCFCounty.Location = New System.Drawing.Point(140, 140)
        Me.TxtCFCounty.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFCounty.Name = "TxtCFCounty"
        Me.TxtCFCounty.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFCounty.TabIndex = 7
        '
        'TxtCFPostCode
        '
        Me.TxtCFPostCode.Location = New System.Drawing.Point(140, 163)
        Me.TxtCFPostCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFPostCode.Name = "TxtCFPostCode"
        Me.TxtCFPostCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFPostCode.TabIndex = 8
        '
        'TxtCFCountryCode
        '
        Me.TxtCFCountryCode.Location = New System.Drawing.Point(140, 188)
        Me.TxtCFCountryCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFCountryCode.Name = "TxtCFCountryCode"
        Me.TxtCFCountryCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFCountryCode.TabIndex = 9
        '
        'TxtCFSageAccountREf
        '
        Me.TxtCFSageAccountREf.Location = New System.Drawing.Point(140, 21)
        Me.TxtCFSageAccountREf.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFSageAccountREf.Name = "TxtCFSageAccountREf"
        Me.TxtCFSageAccountREf.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFSageAccountREf.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(40, 263)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(75, 14)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = "Trade Contact"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(38, 49)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Account Name"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(199, 27)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 14)
        Me.Label13.TabIndex = 148
        Me.Label13.Text = "Fax"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(40, 310)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 14)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Phone 2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(40, 287)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Phone 1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(38, 191)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Country Code"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(198, 77)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 14)
        Me.Label9.TabIndex = 145
        Me.Label9.Text = "Email"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(38, 168)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Post Code"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 145)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "County"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(38, 120)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Town"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(38, 97)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Street 2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(40, 239)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 14)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Contact Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 73)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Street 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(38, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Sage Account Ref"
        '
        'TxtCFAnalysis2
        '
        Me.TxtCFAnalysis2.Location = New System.Drawing.Point(149, 44)
        Me.TxtCFAnalysis2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFAnalysis2.Name = "TxtCFAnalysis2"
        Me.TxtCFAnalysis2.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFAnalysis2.TabIndex = 22
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(38, 48)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(58, 14)
        Me.Label32.TabIndex = 181
        Me.Label32.Text = "Analysis 2"
        '
        'TxtCFAnalysis3
        '
        Me.TxtCFAnalysis3.Location = New System.Drawing.Point(149, 69)
        Me.TxtCFAnalysis3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFAnalysis3.Name = "TxtCFAnalysis3"
        Me.TxtCFAnalysis3.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFAnalysis3.TabIndex = 23
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(38, 72)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(58, 14)
        Me.Label31.TabIndex = 179
        Me.Label31.Text = "Analysis 3"
        '
        'TxtCFAnalysis1
        '
        Me.TxtCFAnalysis1.Location = New System.Drawing.Point(149, 20)
        Me.TxtCFAnalysis1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFAnalysis1.Name = "TxtCFAnalysis1"
        Me.TxtCFAnalysis1.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFAnalysis1.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(38, 22)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(58, 14)
        Me.Label28.TabIndex = 173
        Me.Label28.Text = "Analysis 1"
        '
        'TxtCFCurrencyCode
        '
        Me.TxtCFCurrencyCode.Location = New System.Drawing.Point(149, 217)
        Me.TxtCFCurrencyCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFCurrencyCode.Name = "TxtCFCurrencyCode"
        Me.TxtCFCurrencyCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFCurrencyCode.TabIndex = 29
        '
        'TxtCFCreditLimit
        '
        Me.TxtCFCreditLimit.Location = New System.Drawing.Point(149, 243)
        Me.TxtCFCreditLimit.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFCreditLimit.Name = "TxtCFCreditLimit"
        Me.TxtCFCreditLimit.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFCreditLimit.TabIndex = 30
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(38, 245)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(59, 14)
        Me.Label27.TabIndex = 154
        Me.Label27.Text = "Credit Limit"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(38, 221)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 14)
        Me.Label37.TabIndex = 151
        Me.Label37.Text = "Currency Code"
        '
        'GrpSupplierBank
        '
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAccountName)
        Me.GrpSupplierBank.Controls.Add(Me.Label34)
        Me.GrpSupplierBank.Controls.Add(Me.txtCFBankRef3)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankBicSwift)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFIBAN)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddRef1)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddRef2)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankName)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankSortCode)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankRollNumber)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddress1)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddress2)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddress3)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddress4)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAddress5)
        Me.GrpSupplierBank.Controls.Add(Me.TxtCFBankAccountNumber)
        Me.GrpSupplierBank.Controls.Add(Me.Label39)
        Me.GrpSupplierBank.Controls.Add(Me.Label12)
        Me.GrpSupplierBank.Controls.Add(Me.Label14)
        Me.GrpSupplierBank.Controls.Add(Me.Label15)
        Me.GrpSupplierBank.Controls.Add(Me.Label16)
        Me.GrpSupplierBank.Controls.Add(Me.Label17)
        Me.GrpSupplierBank.Controls.Add(Me.Label19)
        Me.GrpSupplierBank.Controls.Add(Me.Label20)
        Me.GrpSupplierBank.Controls.Add(Me.Label21)
        Me.GrpSupplierBank.Controls.Add(Me.Label22)
        Me.GrpSupplierBank.Controls.Add(Me.Label23)
        Me.GrpSupplierBank.Controls.Add(Me.Label24)
        Me.GrpSupplierBank.Controls.Add(Me.Label25)
        Me.GrpSupplierBank.Controls.Add(Me.Label26)
        Me.GrpSupplierBank.Location = New System.Drawing.Point(668, 0)
        Me.GrpSupplierBank.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierBank.Name = "GrpSupplierBank"
        Me.GrpSupplierBank.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpSupplierBank.Size = New System.Drawing.Size(373, 343)
        Me.GrpSupplierBank.TabIndex = 130
        Me.GrpSupplierBank.TabStop = False
        Me.GrpSupplierBank.Text = "Customer Bank Details"
        '
        'TxtCFBankAccountName
        '
        Me.TxtCFBankAccountName.Location = New System.Drawing.Point(146, 68)
        Me.TxtCFBankAccountName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAccountName.Name = "TxtCFBankAccountName"
        Me.TxtCFBankAccountName.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAccountName.TabIndex = 35
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(26, 71)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(104, 14)
        Me.Label34.TabIndex = 134
        Me.Label34.Text = "Bank Account Name"
        '
        'txtCFBankRef3
        '
        Me.txtCFBankRef3.Location = New System.Drawing.Point(317, 63)
        Me.txtCFBankRef3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtCFBankRef3.Name = "txtCFBankRef3"
        Me.txtCFBankRef3.Size = New System.Drawing.Size(28, 20)
        Me.txtCFBankRef3.TabIndex = 47
        '
        'TxtCFBankBicSwift
        '
        Me.TxtCFBankBicSwift.Location = New System.Drawing.Point(146, 258)
        Me.TxtCFBankBicSwift.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankBicSwift.Name = "TxtCFBankBicSwift"
        Me.TxtCFBankBicSwift.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankBicSwift.TabIndex = 43
        '
        'TxtCFIBAN
        '
        Me.TxtCFIBAN.Location = New System.Drawing.Point(146, 281)
        Me.TxtCFIBAN.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFIBAN.Name = "TxtCFIBAN"
        Me.TxtCFIBAN.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFIBAN.TabIndex = 44
        '
        'TxtCFBankAddRef1
        '
        Me.TxtCFBankAddRef1.Location = New System.Drawing.Point(317, 15)
        Me.TxtCFBankAddRef1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddRef1.Name = "TxtCFBankAddRef1"
        Me.TxtCFBankAddRef1.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddRef1.TabIndex = 45
        '
        'TxtCFBankAddRef2
        '
        Me.TxtCFBankAddRef2.Location = New System.Drawing.Point(317, 39)
        Me.TxtCFBankAddRef2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddRef2.Name = "TxtCFBankAddRef2"
        Me.TxtCFBankAddRef2.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddRef2.TabIndex = 46
        '
        'TxtCFBankName
        '
        Me.TxtCFBankName.Location = New System.Drawing.Point(146, 44)
        Me.TxtCFBankName.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankName.Name = "TxtCFBankName"
        Me.TxtCFBankName.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankName.TabIndex = 34
        '
        'TxtCFBankSortCode
        '
        Me.TxtCFBankSortCode.Location = New System.Drawing.Point(146, 91)
        Me.TxtCFBankSortCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankSortCode.Name = "TxtCFBankSortCode"
        Me.TxtCFBankSortCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankSortCode.TabIndex = 36
        '
        'TxtCFBankRollNumber
        '
        Me.TxtCFBankRollNumber.Location = New System.Drawing.Point(146, 115)
        Me.TxtCFBankRollNumber.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankRollNumber.Name = "TxtCFBankRollNumber"
        Me.TxtCFBankRollNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankRollNumber.TabIndex = 37
        '
        'TxtCFBankAddress1
        '
        Me.TxtCFBankAddress1.Location = New System.Drawing.Point(146, 139)
        Me.TxtCFBankAddress1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddress1.Name = "TxtCFBankAddress1"
        Me.TxtCFBankAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddress1.TabIndex = 38
        '
        'TxtCFBankAddress2
        '
        Me.TxtCFBankAddress2.Location = New System.Drawing.Point(146, 162)
        Me.TxtCFBankAddress2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddress2.Name = "TxtCFBankAddress2"
        Me.TxtCFBankAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddress2.TabIndex = 39
        '
        'TxtCFBankAddress3
        '
        Me.TxtCFBankAddress3.Location = New System.Drawing.Point(146, 187)
        Me.TxtCFBankAddress3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddress3.Name = "TxtCFBankAddress3"
        Me.TxtCFBankAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddress3.TabIndex = 40
        '
        'TxtCFBankAddress4
        '
        Me.TxtCFBankAddress4.Location = New System.Drawing.Point(146, 210)
        Me.TxtCFBankAddress4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddress4.Name = "TxtCFBankAddress4"
        Me.TxtCFBankAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddress4.TabIndex = 41
        '
        'TxtCFBankAddress5
        '
        Me.TxtCFBankAddress5.Location = New System.Drawing.Point(146, 233)
        Me.TxtCFBankAddress5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAddress5.Name = "TxtCFBankAddress5"
        Me.TxtCFBankAddress5.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAddress5.TabIndex = 42
        '
        'TxtCFBankAccountNumber
        '
        Me.TxtCFBankAccountNumber.Location = New System.Drawing.Point(146, 21)
        Me.TxtCFBankAccountNumber.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFBankAccountNumber.Name = "TxtCFBankAccountNumber"
        Me.TxtCFBankAccountNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFBankAccountNumber.TabIndex = 33
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(200, 70)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(109, 14)
        Me.Label39.TabIndex = 119
        Me.Label39.Text = "Bank Additional Ref 3"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 48)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 14)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Bank Name"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(200, 47)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(109, 14)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Bank Additional Ref 2"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(200, 22)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(109, 14)
        Me.Label15.TabIndex = 116
        Me.Label15.Text = "Bank Additioanl Ref 1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(26, 285)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 14)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Bank IBAN"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(26, 260)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(79, 14)
        Me.Label17.TabIndex = 114
        Me.Label17.Text = "Bank BIC/Swift"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(26, 237)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 14)
        Me.Label19.TabIndex = 113
        Me.Label19.Text = "Bank Address 5"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(26, 213)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 14)
        Me.Label20.TabIndex = 112
        Me.Label20.Text = "Bank Address 4"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(26, 189)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(84, 14)
        Me.Label21.TabIndex = 111
        Me.Label21.Text = "Bank Address 3"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(26, 166)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 14)
        Me.Label22.TabIndex = 110
        Me.Label22.Text = "Bank Address 2"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(26, 142)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(84, 14)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "Bank Address 1"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(26, 95)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 14)
        Me.Label24.TabIndex = 108
        Me.Label24.Text = "Bank Sort Code"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(26, 119)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(91, 14)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "Bank Roll Number"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(26, 23)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(114, 14)
        Me.Label26.TabIndex = 106
        Me.Label26.Text = "Bank Account Number"
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(2, 348)
        Me.GrpFileDtls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 36)
        Me.GrpFileDtls.TabIndex = 131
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
        Me.TxtDefaultLocation.Location = New System.Drawing.Point(503, 9)
        Me.TxtDefaultLocation.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtDefaultLocation.Name = "TxtDefaultLocation"
        Me.TxtDefaultLocation.Size = New System.Drawing.Size(447, 20)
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtCFDefaultNominal)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.TxtCFUseDefaultNominalCode)
        Me.GroupBox1.Controls.Add(Me.Label56)
        Me.GroupBox1.Controls.Add(Me.TxtCFDefaultTaxCode)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.TxtCFDepartment)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.TxtCFUseDefaultTaxforPurchases)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.TxtCFPaymentDue)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.TxtCFTermsAgreed)
        Me.GroupBox1.Controls.Add(Me.TxtCFAnalysis2)
        Me.GroupBox1.Controls.Add(Me.Label62)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.TxtCFAnalysis1)
        Me.GroupBox1.Controls.Add(Me.TxtCFAnalysis3)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.TxtCFCurrencyCode)
        Me.GroupBox1.Controls.Add(Me.TxtCFCreditLimit)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Location = New System.Drawing.Point(359, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(295, 343)
        Me.GroupBox1.TabIndex = 128
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Defaults and Credit Control"
        '
        'TxtCFDefaultNominal
        '
        Me.TxtCFDefaultNominal.Location = New System.Drawing.Point(149, 93)
        Me.TxtCFDefaultNominal.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFDefaultNominal.Name = "TxtCFDefaultNominal"
        Me.TxtCFDefaultNominal.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFDefaultNominal.TabIndex = 24
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(38, 97)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(109, 14)
        Me.Label57.TabIndex = 193
        Me.Label57.Text = "Default Nominal Code"
        '
        'TxtCFUseDefaultNominalCode
        '
        Me.TxtCFUseDefaultNominalCode.Location = New System.Drawing.Point(149, 119)
        Me.TxtCFUseDefaultNominalCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFUseDefaultNominalCode.Name = "TxtCFUseDefaultNominalCode"
        Me.TxtCFUseDefaultNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFUseDefaultNominalCode.TabIndex = 25
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(38, 121)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(73, 14)
        Me.Label56.TabIndex = 191
        Me.Label56.Text = "Use for Sales"
        '
        'TxtCFDefaultTaxCode
        '
        Me.TxtCFDefaultTaxCode.Location = New System.Drawing.Point(149, 143)
        Me.TxtCFDefaultTaxCode.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFDefaultTaxCode.Name = "TxtCFDefaultTaxCode"
        Me.TxtCFDefaultTaxCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFDefaultTaxCode.TabIndex = 26
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(38, 147)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(89, 14)
        Me.Label55.TabIndex = 189
        Me.Label55.Text = "Default Tax Code"
        '
        'TxtCFDepartment
        '
        Me.TxtCFDepartment.Location = New System.Drawing.Point(149, 193)
        Me.TxtCFDepartment.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFDepartment.Name = "TxtCFDepartment"
        Me.TxtCFDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFDepartment.TabIndex = 28
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(38, 196)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(62, 14)
        Me.Label54.TabIndex = 187
        Me.Label54.Text = "Department"
        '
        'TxtCFUseDefaultTaxforPurchases
        '
        Me.TxtCFUseDefaultTaxforPurchases.Location = New System.Drawing.Point(149, 168)
        Me.TxtCFUseDefaultTaxforPurchases.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFUseDefaultTaxforPurchases.Name = "TxtCFUseDefaultTaxforPurchases"
        Me.TxtCFUseDefaultTaxforPurchases.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFUseDefaultTaxforPurchases.TabIndex = 27
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(38, 171)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(73, 14)
        Me.Label53.TabIndex = 185
        Me.Label53.Text = "Use for Sales"
        '
        'TxtCFPaymentDue
        '
        Me.TxtCFPaymentDue.Location = New System.Drawing.Point(149, 267)
        Me.TxtCFPaymentDue.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFPaymentDue.Name = "TxtCFPaymentDue"
        Me.TxtCFPaymentDue.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFPaymentDue.TabIndex = 31
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(38, 271)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(103, 14)
        Me.Label35.TabIndex = 183
        Me.Label35.Text = "Payment Due(Days)"
        '
        'TxtCFTermsAgreed
        '
        Me.TxtCFTermsAgreed.Location = New System.Drawing.Point(149, 292)
        Me.TxtCFTermsAgreed.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtCFTermsAgreed.Name = "TxtCFTermsAgreed"
        Me.TxtCFTermsAgreed.Size = New System.Drawing.Size(28, 20)
        Me.TxtCFTermsAgreed.TabIndex = 32
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(38, 295)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(74, 14)
        Me.Label62.TabIndex = 152
        Me.Label62.Text = "Terms Agreed"
        '
        'frmCustomerStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1046, 426)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.GrpSupplierBank)
        Me.Controls.Add(Me.GrpSupplierGeneral)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomerStructure"
        Me.Text = "Customer file structure"
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GrpSupplierGeneral.ResumeLayout(False)
        Me.GrpSupplierGeneral.PerformLayout()
        Me.GrpSupplierBank.ResumeLayout(False)
        Me.GrpSupplierBank.PerformLayout()
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlCommandBoxes As System.Windows.Forms.Panel
    Friend WithEvents BtnSFCancel As System.Windows.Forms.Button
    Friend WithEvents BtnCFSave As System.Windows.Forms.Button
    Friend WithEvents GrpSupplierGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCFAnalysis2 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtCFAnalysis3 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtCFVatREgistration As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtCFWebsite As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtCFAnalysis1 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtCFCurrencyCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFTradeContact As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFCreditLimit As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFEmail As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFPhone1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFFax As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFAccountName As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFContactName As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFStreet1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFStreet2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFTown As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFCounty As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFPostCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFCountryCode As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GrpSupplierBank As System.Windows.Forms.GroupBox
    Friend WithEvents txtCFBankRef3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankBicSwift As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFIBAN As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddRef1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddRef2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankName As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankSortCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankRollNumber As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddress4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAddress5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAccountNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents BtnRestoreFromFile As System.Windows.Forms.Button
    Friend WithEvents BtnStoreToFile As System.Windows.Forms.Button
    Public WithEvents TxtCFSageAccountREf As System.Windows.Forms.TextBox
    Friend WithEvents TxtCFBankAccountName As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents GrpFileDtls As System.Windows.Forms.GroupBox
    Friend WithEvents TxtNoOfHeadingLines As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtDefaultLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents BtnBrowseForFile As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TxtCFEmail3 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtCFEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCFTermsAgreed As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TxtCFPaymentDue As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtCFSendViaEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtCFDefaultNominal As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TxtCFUseDefaultNominalCode As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TxtCFDefaultTaxCode As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents TxtCFDepartment As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TxtCFUseDefaultTaxforPurchases As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
End Class
