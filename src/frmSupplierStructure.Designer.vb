<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupplierStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupplierStructure))
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnRestoreFromFile = New System.Windows.Forms.Button()
        Me.BtnStoreToFile = New System.Windows.Forms.Button()
        Me.BtnSFCancel = New System.Windows.Forms.Button()
        Me.BtnSFSave = New System.Windows.Forms.Button()
        Me.GrpSupplierGeneral = New System.Windows.Forms.GroupBox()
        Me.TxtSFSendRemittances = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtSFEmail3 = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtSFEmail2 = New System.Windows.Forms.TextBox()
        Me.TxtSFVatREgistration = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtSFWebsite = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtSFTradeContact = New System.Windows.Forms.TextBox()
        Me.TxtSFPhone1 = New System.Windows.Forms.TextBox()
        Me.TxtSFPhone2 = New System.Windows.Forms.TextBox()
        Me.TxtSFFax = New System.Windows.Forms.TextBox()
        Me.TxtSFAccountName = New System.Windows.Forms.TextBox()
        Me.TxtSFContactName = New System.Windows.Forms.TextBox()
        Me.TxtSFStreet1 = New System.Windows.Forms.TextBox()
        Me.TxtSFStreet2 = New System.Windows.Forms.TextBox()
        Me.TxtSFTown = New System.Windows.Forms.TextBox()
        Me.TxtSFEmail = New System.Windows.Forms.TextBox()
        Me.TxtSFCounty = New System.Windows.Forms.TextBox()
        Me.TxtSFPostCode = New System.Windows.Forms.TextBox()
        Me.TxtSFCountryCode = New System.Windows.Forms.TextBox()
        Me.TxtSFSageAccountREf = New System.Windows.Forms.TextBox()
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
        Me.TxtSFAnalysis2 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtSFAnalysis3 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtSFAnalysis1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtSFCurrencyCode = New System.Windows.Forms.TextBox()
        Me.TxtSFCreditLimit = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GrpSupplierBank = New System.Windows.Forms.GroupBox()
        Me.TxtSFBankAccountName = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtSFBankRef3 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankBicSwift = New System.Windows.Forms.TextBox()
        Me.TxtSFIBAN = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddRef1 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddRef2 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankName = New System.Windows.Forms.TextBox()
        Me.TxtSFBankSortCode = New System.Windows.Forms.TextBox()
        Me.TxtSFBankRollNumber = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddress4 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAddress5 = New System.Windows.Forms.TextBox()
        Me.TxtSFBankAccountNumber = New System.Windows.Forms.TextBox()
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
        Me.TxtSFDefaultNominal = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TxtSFUseDefaultNominalCode = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TxtSFDefaultTaxCode = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TxtSFDepartment = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TxtSFUseDefaultTaxforPurchases = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtSFPaymentDue = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtSFTermsAgreed = New System.Windows.Forms.TextBox()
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
        Me.PnlCommandBoxes.Controls.Add(Me.BtnSFSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(3, 395)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1046, 32)
        Me.PnlCommandBoxes.TabIndex = 9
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
        'BtnSFCancel
        '
        Me.BtnSFCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnSFCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSFCancel.Location = New System.Drawing.Point(935, 3)
        Me.BtnSFCancel.Name = "BtnSFCancel"
        Me.BtnSFCancel.Size = New System.Drawing.Size(104, 25)
        Me.BtnSFCancel.TabIndex = 1
        Me.BtnSFCancel.Text = "&Cancel"
        Me.BtnSFCancel.UseVisualStyleBackColor = False
        '
        'BtnSFSave
        '
        Me.BtnSFSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnSFSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSFSave.Location = New System.Drawing.Point(3, 3)
        Me.BtnSFSave.Name = "BtnSFSave"
        Me.BtnSFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnSFSave.TabIndex = 0
        Me.BtnSFSave.Text = "&Save"
        Me.BtnSFSave.UseVisualStyleBackColor = False
        '
        'GrpSupplierGeneral
        '
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFSendRemittances)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label36)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFEmail3)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label52)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFEmail2)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFVatREgistration)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label30)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label51)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFWebsite)
        Me.GrpSupplierGeneral.Controls.Add(Me.Label29)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFTradeContact)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFPhone1)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFPhone2)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFFax)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFAccountName)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFContactName)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFStreet1)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFStreet2)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFTown)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFEmail)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFCounty)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFPostCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFCountryCode)
        Me.GrpSupplierGeneral.Controls.Add(Me.TxtSFSageAccountREf)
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
        Me.GrpSupplierGeneral.Location = New System.Drawing.Point(3, -1)
        Me.GrpSupplierGeneral.Name = "GrpSupplierGeneral"
        Me.GrpSupplierGeneral.Size = New System.Drawing.Size(350, 344)
        Me.GrpSupplierGeneral.TabIndex = 127
        Me.GrpSupplierGeneral.TabStop = False
        Me.GrpSupplierGeneral.Text = "General Details"
        '
        'TxtSFSendRemittances
        '
        Me.TxtSFSendRemittances.Location = New System.Drawing.Point(299, 145)
        Me.TxtSFSendRemittances.Name = "TxtSFSendRemittances"
        Me.TxtSFSendRemittances.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFSendRemittances.TabIndex = 20
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(198, 153)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(78, 14)
        Me.Label36.TabIndex = 187
        Me.Label36.Text = "Send Via Email"
        '
        'TxtSFEmail3
        '
        Me.TxtSFEmail3.Location = New System.Drawing.Point(299, 118)
        Me.TxtSFEmail3.Name = "TxtSFEmail3"
        Me.TxtSFEmail3.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFEmail3.TabIndex = 19
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(198, 126)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 14)
        Me.Label52.TabIndex = 185
        Me.Label52.Text = "Email 3"
        '
        'TxtSFEmail2
        '
        Me.TxtSFEmail2.Location = New System.Drawing.Point(299, 94)
        Me.TxtSFEmail2.Name = "TxtSFEmail2"
        Me.TxtSFEmail2.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFEmail2.TabIndex = 18
        '
        'TxtSFVatREgistration
        '
        Me.TxtSFVatREgistration.Location = New System.Drawing.Point(140, 211)
        Me.TxtSFVatREgistration.Name = "TxtSFVatREgistration"
        Me.TxtSFVatREgistration.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFVatREgistration.TabIndex = 10
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(40, 220)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(87, 14)
        Me.Label30.TabIndex = 177
        Me.Label30.Text = "VAT Registration"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(198, 101)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(40, 14)
        Me.Label51.TabIndex = 183
        Me.Label51.Text = "Email 2"
        '
        'TxtSFWebsite
        '
        Me.TxtSFWebsite.Location = New System.Drawing.Point(299, 45)
        Me.TxtSFWebsite.Name = "TxtSFWebsite"
        Me.TxtSFWebsite.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFWebsite.TabIndex = 16
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(198, 50)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(46, 14)
        Me.Label29.TabIndex = 175
        Me.Label29.Text = "Website"
        '
        'TxtSFTradeContact
        '
        Me.TxtSFTradeContact.Location = New System.Drawing.Point(140, 258)
        Me.TxtSFTradeContact.Name = "TxtSFTradeContact"
        Me.TxtSFTradeContact.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFTradeContact.TabIndex = 12
        '
        'TxtSFPhone1
        '
        Me.TxtSFPhone1.Location = New System.Drawing.Point(140, 283)
        Me.TxtSFPhone1.Name = "TxtSFPhone1"
        Me.TxtSFPhone1.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFPhone1.TabIndex = 13
        '
        'TxtSFPhone2
        '
        Me.TxtSFPhone2.Location = New System.Drawing.Point(140, 308)
        Me.TxtSFPhone2.Name = "TxtSFPhone2"
        Me.TxtSFPhone2.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFPhone2.TabIndex = 14
        '
        'TxtSFFax
        '
        Me.TxtSFFax.Location = New System.Drawing.Point(299, 22)
        Me.TxtSFFax.Name = "TxtSFFax"
        Me.TxtSFFax.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFFax.TabIndex = 15
        '
        'TxtSFAccountName
        '
        Me.TxtSFAccountName.Location = New System.Drawing.Point(140, 45)
        Me.TxtSFAccountName.Name = "TxtSFAccountName"
        Me.TxtSFAccountName.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFAccountName.TabIndex = 2
        '
        'TxtSFContactName
        '
        Me.TxtSFContactName.Location = New System.Drawing.Point(140, 236)
        Me.TxtSFContactName.Name = "TxtSFContactName"
        Me.TxtSFContactName.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFContactName.TabIndex = 11
        '
        'TxtSFStreet1
        '
        Me.TxtSFStreet1.Location = New System.Drawing.Point(140, 68)
        Me.TxtSFStreet1.Name = "TxtSFStreet1"
        Me.TxtSFStreet1.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFStreet1.TabIndex = 4
        '
        'TxtSFStreet2
        '
        Me.TxtSFStreet2.Location = New System.Drawing.Point(140, 92)
        Me.TxtSFStreet2.Name = "TxtSFStreet2"
        Me.TxtSFStreet2.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFStreet2.TabIndex = 5
        '
        'TxtSFTown
        '
        Me.TxtSFTown.Location = New System.Drawing.Point(140, 115)
        Me.TxtSFTown.Name = "TxtSFTown"
        Me.TxtSFTown.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFTown.TabIndex = 6
        '
        'TxtSFEmail
        '
        Me.TxtSFEmail.Location = New System.Drawing.Point(299, 69)
        Me.TxtSFEmail.Name = "TxtSFEmail"
        Me.TxtSFEmail.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFEmail.TabIndex = 17
        '
        'TxtSFCounty
        '
        Me.TxtSFCounty.Location = New System.Drawing.Point(140, 141)
        Me.TxtSFCounty.Name = "TxtSFCounty"
        Me.TxtSFCounty.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFCounty.TabIndex = 7
        '
        'TxtSFPostCode
        '
        Me.TxtSFPostCode.Location = New System.Drawing.Point(140, 164)
        Me.TxtSFPostCode.Name = "TxtSFPostCode"
        Me.TxtSFPostCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFPostCode.TabIndex = 8
        '
        'TxtSFCountryCode
        '
        Me.TxtSFCountryCode.Location = New System.Drawing.Point(140, 188)
        Me.TxtSFCountryCode.Name = "TxtSFCountryCode"
        Me.TxtSFCountryCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFCountryCode.TabIndex = 9
        '
        'TxtSFSageAccountREf
        '
        Me.TxtSFSageAccountREf.Location = New System.Drawing.Point(140, 22)
        Me.TxtSFSageAccountREf.Name = "TxtSFSageAccountREf"
        Me.TxtSFSageAccountREf.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFSageAccountREf.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(40, 265)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(75, 14)
        Me.Label38.TabIndex = 150
        Me.Label38.Text = "Trade Contact"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(39, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 14)
        Me.Label18.TabIndex = 149
        Me.Label18.Text = "Account Name"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(199, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 14)
        Me.Label13.TabIndex = 148
        Me.Label13.Text = "Fax"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(40, 316)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 14)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Phone 2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(40, 290)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 14)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Phone 1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(39, 196)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 14)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Country Code"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(198, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 14)
        Me.Label9.TabIndex = 145
        Me.Label9.Text = "Email"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(39, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 14)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "Post Code"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 14)
        Me.Label6.TabIndex = 142
        Me.Label6.Text = "County"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 14)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Town"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 14)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Street 2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(40, 242)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 14)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Contact Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 14)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Street 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 14)
        Me.Label1.TabIndex = 137
        Me.Label1.Text = "Sage Account Ref"
        '
        'TxtSFAnalysis2
        '
        Me.TxtSFAnalysis2.Location = New System.Drawing.Point(149, 44)
        Me.TxtSFAnalysis2.Name = "TxtSFAnalysis2"
        Me.TxtSFAnalysis2.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFAnalysis2.TabIndex = 22
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(39, 47)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(58, 14)
        Me.Label32.TabIndex = 181
        Me.Label32.Text = "Analysis 2"
        '
        'TxtSFAnalysis3
        '
        Me.TxtSFAnalysis3.Location = New System.Drawing.Point(149, 68)
        Me.TxtSFAnalysis3.Name = "TxtSFAnalysis3"
        Me.TxtSFAnalysis3.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFAnalysis3.TabIndex = 23
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(38, 71)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(58, 14)
        Me.Label31.TabIndex = 179
        Me.Label31.Text = "Analysis 3"
        '
        'TxtSFAnalysis1
        '
        Me.TxtSFAnalysis1.Location = New System.Drawing.Point(148, 19)
        Me.TxtSFAnalysis1.Name = "TxtSFAnalysis1"
        Me.TxtSFAnalysis1.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFAnalysis1.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(38, 23)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(58, 14)
        Me.Label28.TabIndex = 173
        Me.Label28.Text = "Analysis 1"
        '
        'TxtSFCurrencyCode
        '
        Me.TxtSFCurrencyCode.Location = New System.Drawing.Point(149, 229)
        Me.TxtSFCurrencyCode.Name = "TxtSFCurrencyCode"
        Me.TxtSFCurrencyCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFCurrencyCode.TabIndex = 29
        '
        'TxtSFCreditLimit
        '
        Me.TxtSFCreditLimit.Location = New System.Drawing.Point(149, 253)
        Me.TxtSFCreditLimit.Name = "TxtSFCreditLimit"
        Me.TxtSFCreditLimit.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFCreditLimit.TabIndex = 30
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(39, 261)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(59, 14)
        Me.Label27.TabIndex = 154
        Me.Label27.Text = "Credit Limit"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(38, 235)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 14)
        Me.Label37.TabIndex = 151
        Me.Label37.Text = "Currency Code"
        '
        'GrpSupplierBank
        '
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAccountName)
        Me.GrpSupplierBank.Controls.Add(Me.Label34)
        Me.GrpSupplierBank.Controls.Add(Me.txtSFBankRef3)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankBicSwift)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFIBAN)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddRef1)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddRef2)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankName)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankSortCode)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankRollNumber)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddress1)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddress2)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddress3)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddress4)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAddress5)
        Me.GrpSupplierBank.Controls.Add(Me.TxtSFBankAccountNumber)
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
        Me.GrpSupplierBank.Location = New System.Drawing.Point(669, 0)
        Me.GrpSupplierBank.Name = "GrpSupplierBank"
        Me.GrpSupplierBank.Size = New System.Drawing.Size(373, 342)
        Me.GrpSupplierBank.TabIndex = 130
        Me.GrpSupplierBank.TabStop = False
        Me.GrpSupplierBank.Text = "Supplier Bank Details"
        '
        'TxtSFBankAccountName
        '
        Me.TxtSFBankAccountName.Location = New System.Drawing.Point(147, 67)
        Me.TxtSFBankAccountName.Name = "TxtSFBankAccountName"
        Me.TxtSFBankAccountName.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAccountName.TabIndex = 35
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(26, 71)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(104, 14)
        Me.Label34.TabIndex = 134
        Me.Label34.Text = "Bank Account Name"
        '
        'txtSFBankRef3
        '
        Me.txtSFBankRef3.Location = New System.Drawing.Point(317, 62)
        Me.txtSFBankRef3.Name = "txtSFBankRef3"
        Me.txtSFBankRef3.Size = New System.Drawing.Size(28, 20)
        Me.txtSFBankRef3.TabIndex = 47
        '
        'TxtSFBankBicSwift
        '
        Me.TxtSFBankBicSwift.Location = New System.Drawing.Point(147, 257)
        Me.TxtSFBankBicSwift.Name = "TxtSFBankBicSwift"
        Me.TxtSFBankBicSwift.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankBicSwift.TabIndex = 43
        '
        'TxtSFIBAN
        '
        Me.TxtSFIBAN.Location = New System.Drawing.Point(147, 282)
        Me.TxtSFIBAN.Name = "TxtSFIBAN"
        Me.TxtSFIBAN.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFIBAN.TabIndex = 44
        '
        'TxtSFBankAddRef1
        '
        Me.TxtSFBankAddRef1.Location = New System.Drawing.Point(317, 15)
        Me.TxtSFBankAddRef1.Name = "TxtSFBankAddRef1"
        Me.TxtSFBankAddRef1.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddRef1.TabIndex = 45
        '
        'TxtSFBankAddRef2
        '
        Me.TxtSFBankAddRef2.Location = New System.Drawing.Point(317, 40)
        Me.TxtSFBankAddRef2.Name = "TxtSFBankAddRef2"
        Me.TxtSFBankAddRef2.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddRef2.TabIndex = 46
        '
        'TxtSFBankName
        '
        Me.TxtSFBankName.Location = New System.Drawing.Point(147, 44)
        Me.TxtSFBankName.Name = "TxtSFBankName"
        Me.TxtSFBankName.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankName.TabIndex = 34
        '
        'TxtSFBankSortCode
        '
        Me.TxtSFBankSortCode.Location = New System.Drawing.Point(147, 90)
        Me.TxtSFBankSortCode.Name = "TxtSFBankSortCode"
        Me.TxtSFBankSortCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankSortCode.TabIndex = 36
        '
        'TxtSFBankRollNumber
        '
        Me.TxtSFBankRollNumber.Location = New System.Drawing.Point(147, 111)
        Me.TxtSFBankRollNumber.Name = "TxtSFBankRollNumber"
        Me.TxtSFBankRollNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankRollNumber.TabIndex = 37
        '
        'TxtSFBankAddress1
        '
        Me.TxtSFBankAddress1.Location = New System.Drawing.Point(147, 135)
        Me.TxtSFBankAddress1.Name = "TxtSFBankAddress1"
        Me.TxtSFBankAddress1.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddress1.TabIndex = 38
        '
        'TxtSFBankAddress2
        '
        Me.TxtSFBankAddress2.Location = New System.Drawing.Point(147, 158)
        Me.TxtSFBankAddress2.Name = "TxtSFBankAddress2"
        Me.TxtSFBankAddress2.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddress2.TabIndex = 39
        '
        'TxtSFBankAddress3
        '
        Me.TxtSFBankAddress3.Location = New System.Drawing.Point(147, 184)
        Me.TxtSFBankAddress3.Name = "TxtSFBankAddress3"
        Me.TxtSFBankAddress3.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddress3.TabIndex = 40
        '
        'TxtSFBankAddress4
        '
        Me.TxtSFBankAddress4.Location = New System.Drawing.Point(147, 208)
        Me.TxtSFBankAddress4.Name = "TxtSFBankAddress4"
        Me.TxtSFBankAddress4.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddress4.TabIndex = 41
        '
        'TxtSFBankAddress5
        '
        Me.TxtSFBankAddress5.Location = New System.Drawing.Point(147, 233)
        Me.TxtSFBankAddress5.Name = "TxtSFBankAddress5"
        Me.TxtSFBankAddress5.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAddress5.TabIndex = 42
        '
        'TxtSFBankAccountNumber
        '
        Me.TxtSFBankAccountNumber.Location = New System.Drawing.Point(147, 20)
        Me.TxtSFBankAccountNumber.Name = "TxtSFBankAccountNumber"
        Me.TxtSFBankAccountNumber.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFBankAccountNumber.TabIndex = 33
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(201, 70)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(109, 14)
        Me.Label39.TabIndex = 119
        Me.Label39.Text = "Bank Additional Ref 3"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 14)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Bank Name"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(201, 47)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(109, 14)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Bank Additional Ref 2"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(201, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(109, 14)
        Me.Label15.TabIndex = 116
        Me.Label15.Text = "Bank Additioanl Ref 1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(26, 290)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 14)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Bank IBAN"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(26, 265)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(79, 14)
        Me.Label17.TabIndex = 114
        Me.Label17.Text = "Bank BIC/Swift"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(26, 240)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 14)
        Me.Label19.TabIndex = 113
        Me.Label19.Text = "Bank Address 5"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(26, 215)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 14)
        Me.Label20.TabIndex = 112
        Me.Label20.Text = "Bank Address 4"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(26, 192)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(84, 14)
        Me.Label21.TabIndex = 111
        Me.Label21.Text = "Bank Address 3"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(26, 166)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 14)
        Me.Label22.TabIndex = 110
        Me.Label22.Text = "Bank Address 2"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(26, 142)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(84, 14)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "Bank Address 1"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(26, 94)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 14)
        Me.Label24.TabIndex = 108
        Me.Label24.Text = "Bank Sort Code"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(26, 118)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(91, 14)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "Bank Roll Number"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(26, 24)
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
        Me.GrpFileDtls.Location = New System.Drawing.Point(3, 348)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 37)
        Me.GrpFileDtls.TabIndex = 131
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtSFDefaultNominal)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.TxtSFUseDefaultNominalCode)
        Me.GroupBox1.Controls.Add(Me.Label56)
        Me.GroupBox1.Controls.Add(Me.TxtSFDefaultTaxCode)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.TxtSFDepartment)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.TxtSFUseDefaultTaxforPurchases)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.TxtSFPaymentDue)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.TxtSFTermsAgreed)
        Me.GroupBox1.Controls.Add(Me.TxtSFAnalysis2)
        Me.GroupBox1.Controls.Add(Me.Label62)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.TxtSFAnalysis1)
        Me.GroupBox1.Controls.Add(Me.TxtSFAnalysis3)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.TxtSFCurrencyCode)
        Me.GroupBox1.Controls.Add(Me.TxtSFCreditLimit)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Location = New System.Drawing.Point(359, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 344)
        Me.GroupBox1.TabIndex = 128
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Defaults and Credit Control"
        '
        'TxtSFDefaultNominal
        '
        Me.TxtSFDefaultNominal.Location = New System.Drawing.Point(149, 97)
        Me.TxtSFDefaultNominal.Name = "TxtSFDefaultNominal"
        Me.TxtSFDefaultNominal.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFDefaultNominal.TabIndex = 24
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(38, 100)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(109, 14)
        Me.Label57.TabIndex = 193
        Me.Label57.Text = "Default Nominal Code"
        '
        'TxtSFUseDefaultNominalCode
        '
        Me.TxtSFUseDefaultNominalCode.Location = New System.Drawing.Point(149, 122)
        Me.TxtSFUseDefaultNominalCode.Name = "TxtSFUseDefaultNominalCode"
        Me.TxtSFUseDefaultNominalCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFUseDefaultNominalCode.TabIndex = 25
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(39, 125)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(98, 14)
        Me.Label56.TabIndex = 191
        Me.Label56.Text = "Use for Purchases"
        '
        'TxtSFDefaultTaxCode
        '
        Me.TxtSFDefaultTaxCode.Location = New System.Drawing.Point(149, 150)
        Me.TxtSFDefaultTaxCode.Name = "TxtSFDefaultTaxCode"
        Me.TxtSFDefaultTaxCode.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFDefaultTaxCode.TabIndex = 26
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(38, 152)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(89, 14)
        Me.Label55.TabIndex = 189
        Me.Label55.Text = "Default Tax Code"
        '
        'TxtSFDepartment
        '
        Me.TxtSFDepartment.Location = New System.Drawing.Point(149, 202)
        Me.TxtSFDepartment.Name = "TxtSFDepartment"
        Me.TxtSFDepartment.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFDepartment.TabIndex = 28
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(39, 209)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(62, 14)
        Me.Label54.TabIndex = 187
        Me.Label54.Text = "Department"
        '
        'TxtSFUseDefaultTaxforPurchases
        '
        Me.TxtSFUseDefaultTaxforPurchases.Location = New System.Drawing.Point(149, 177)
        Me.TxtSFUseDefaultTaxforPurchases.Name = "TxtSFUseDefaultTaxforPurchases"
        Me.TxtSFUseDefaultTaxforPurchases.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFUseDefaultTaxforPurchases.TabIndex = 27
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(39, 179)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(98, 14)
        Me.Label53.TabIndex = 185
        Me.Label53.Text = "Use for Purchases"
        '
        'TxtSFPaymentDue
        '
        Me.TxtSFPaymentDue.Location = New System.Drawing.Point(149, 279)
        Me.TxtSFPaymentDue.Name = "TxtSFPaymentDue"
        Me.TxtSFPaymentDue.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFPaymentDue.TabIndex = 31
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(38, 282)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(103, 14)
        Me.Label35.TabIndex = 183
        Me.Label35.Text = "Payment Due(Days)"
        '
        'TxtSFTermsAgreed
        '
        Me.TxtSFTermsAgreed.Location = New System.Drawing.Point(149, 304)
        Me.TxtSFTermsAgreed.Name = "TxtSFTermsAgreed"
        Me.TxtSFTermsAgreed.Size = New System.Drawing.Size(28, 20)
        Me.TxtSFTermsAgreed.TabIndex = 32
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(38, 306)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(74, 14)
        Me.Label62.TabIndex = 152
        Me.Label62.Text = "Terms Agreed"
        '
        'frmSupplierStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1046, 425)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.GrpSupplierBank)
        Me.Controls.Add(Me.GrpSupplierGeneral)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSupplierStructure"
        Me.Text = "Supplier file structure"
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
    Friend WithEvents BtnSFSave As System.Windows.Forms.Button
    Friend WithEvents GrpSupplierGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSFAnalysis2 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtSFAnalysis3 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtSFVatREgistration As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtSFWebsite As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtSFAnalysis1 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtSFCurrencyCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFTradeContact As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFCreditLimit As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFEmail As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFPhone1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFFax As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFAccountName As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFContactName As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFStreet1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFStreet2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFTown As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFCounty As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFPostCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFCountryCode As System.Windows.Forms.TextBox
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
    Friend WithEvents txtSFBankRef3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankBicSwift As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFIBAN As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddRef1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddRef2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankName As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankSortCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankRollNumber As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddress4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAddress5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAccountNumber As System.Windows.Forms.TextBox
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
    Public WithEvents TxtSFSageAccountREf As System.Windows.Forms.TextBox
    Friend WithEvents TxtSFBankAccountName As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents GrpFileDtls As System.Windows.Forms.GroupBox
    Friend WithEvents TxtNoOfHeadingLines As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtDefaultLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents BtnBrowseForFile As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TxtSFEmail3 As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtSFEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSFTermsAgreed As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TxtSFPaymentDue As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtSFSendRemittances As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtSFDefaultNominal As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TxtSFUseDefaultNominalCode As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TxtSFDefaultTaxCode As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents TxtSFDepartment As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TxtSFUseDefaultTaxforPurchases As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
End Class
