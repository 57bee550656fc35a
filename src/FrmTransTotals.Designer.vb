<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTransTotals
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTransTotals))
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnSFSave = New System.Windows.Forms.Button()
        Me.GrpSupplier = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtPPVAT = New System.Windows.Forms.TextBox()
        Me.TxtPRVAT = New System.Windows.Forms.TextBox()
        Me.TxtPAVAT = New System.Windows.Forms.TextBox()
        Me.TxtPCVAT = New System.Windows.Forms.TextBox()
        Me.TxtPIVAT = New System.Windows.Forms.TextBox()
        Me.TxtPPNET = New System.Windows.Forms.TextBox()
        Me.TxtPRNET = New System.Windows.Forms.TextBox()
        Me.TxtPANET = New System.Windows.Forms.TextBox()
        Me.TxtPCNET = New System.Windows.Forms.TextBox()
        Me.TxtPINET = New System.Windows.Forms.TextBox()
        Me.LblPP = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrpCustomer = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtSRVAT = New System.Windows.Forms.TextBox()
        Me.TxtSPVAT = New System.Windows.Forms.TextBox()
        Me.TxtSAVAT = New System.Windows.Forms.TextBox()
        Me.TxtSCVAT = New System.Windows.Forms.TextBox()
        Me.TxtSIVAT = New System.Windows.Forms.TextBox()
        Me.TxtSRNET = New System.Windows.Forms.TextBox()
        Me.TxtSPNET = New System.Windows.Forms.TextBox()
        Me.TxtSANET = New System.Windows.Forms.TextBox()
        Me.TxtSCNET = New System.Windows.Forms.TextBox()
        Me.TxtSINET = New System.Windows.Forms.TextBox()
        Me.LblSR = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GrpBank = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtCPVAT = New System.Windows.Forms.TextBox()
        Me.TxtCRVAT = New System.Windows.Forms.TextBox()
        Me.TxtVPVAT = New System.Windows.Forms.TextBox()
        Me.TxtVRVAT = New System.Windows.Forms.TextBox()
        Me.TxtBPVAT = New System.Windows.Forms.TextBox()
        Me.TxtBRVAT = New System.Windows.Forms.TextBox()
        Me.TxtCPNET = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtCRNET = New System.Windows.Forms.TextBox()
        Me.TxtVPNET = New System.Windows.Forms.TextBox()
        Me.TxtVRNET = New System.Windows.Forms.TextBox()
        Me.TxtBPNET = New System.Windows.Forms.TextBox()
        Me.TxtBRNET = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtJC = New System.Windows.Forms.TextBox()
        Me.TxtJD = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GrpSupplier.SuspendLayout()
        Me.GrpCustomer.SuspendLayout()
        Me.GrpBank.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnClose)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnSFSave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(1, 262)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(861, 32)
        Me.PnlCommandBoxes.TabIndex = 10
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.White
        Me.BtnClose.Location = New System.Drawing.Point(754, 0)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(104, 25)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "&Close"
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnSFSave
        '
        Me.BtnSFSave.BackColor = System.Drawing.Color.White
        Me.BtnSFSave.Location = New System.Drawing.Point(939, 3)
        Me.BtnSFSave.Name = "BtnSFSave"
        Me.BtnSFSave.Size = New System.Drawing.Size(104, 25)
        Me.BtnSFSave.TabIndex = 0
        Me.BtnSFSave.Text = "&Save"
        Me.BtnSFSave.UseVisualStyleBackColor = False
        '
        'GrpSupplier
        '
        Me.GrpSupplier.Controls.Add(Me.Label18)
        Me.GrpSupplier.Controls.Add(Me.Label17)
        Me.GrpSupplier.Controls.Add(Me.TxtPPVAT)
        Me.GrpSupplier.Controls.Add(Me.TxtPRVAT)
        Me.GrpSupplier.Controls.Add(Me.TxtPAVAT)
        Me.GrpSupplier.Controls.Add(Me.TxtPCVAT)
        Me.GrpSupplier.Controls.Add(Me.TxtPIVAT)
        Me.GrpSupplier.Controls.Add(Me.TxtPPNET)
        Me.GrpSupplier.Controls.Add(Me.TxtPRNET)
        Me.GrpSupplier.Controls.Add(Me.TxtPANET)
        Me.GrpSupplier.Controls.Add(Me.TxtPCNET)
        Me.GrpSupplier.Controls.Add(Me.TxtPINET)
        Me.GrpSupplier.Controls.Add(Me.LblPP)
        Me.GrpSupplier.Controls.Add(Me.Label4)
        Me.GrpSupplier.Controls.Add(Me.Label3)
        Me.GrpSupplier.Controls.Add(Me.Label2)
        Me.GrpSupplier.Controls.Add(Me.Label1)
        Me.GrpSupplier.Location = New System.Drawing.Point(10, 12)
        Me.GrpSupplier.Name = "GrpSupplier"
        Me.GrpSupplier.Size = New System.Drawing.Size(216, 239)
        Me.GrpSupplier.TabIndex = 11
        Me.GrpSupplier.TabStop = False
        Me.GrpSupplier.Text = "Supplier"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(169, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 14)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "VAT"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(106, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(26, 14)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Nett"
        '
        'TxtPPVAT
        '
        Me.TxtPPVAT.Enabled = False
        Me.TxtPPVAT.Location = New System.Drawing.Point(139, 151)
        Me.TxtPPVAT.Name = "TxtPPVAT"
        Me.TxtPPVAT.Size = New System.Drawing.Size(58, 20)
        Me.TxtPPVAT.TabIndex = 14
        Me.TxtPPVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPRVAT
        '
        Me.TxtPRVAT.Enabled = False
        Me.TxtPRVAT.Location = New System.Drawing.Point(139, 126)
        Me.TxtPRVAT.Name = "TxtPRVAT"
        Me.TxtPRVAT.Size = New System.Drawing.Size(58, 20)
        Me.TxtPRVAT.TabIndex = 13
        Me.TxtPRVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPAVAT
        '
        Me.TxtPAVAT.Enabled = False
        Me.TxtPAVAT.Location = New System.Drawing.Point(139, 101)
        Me.TxtPAVAT.Name = "TxtPAVAT"
        Me.TxtPAVAT.Size = New System.Drawing.Size(58, 20)
        Me.TxtPAVAT.TabIndex = 12
        Me.TxtPAVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPCVAT
        '
        Me.TxtPCVAT.Enabled = False
        Me.TxtPCVAT.Location = New System.Drawing.Point(139, 74)
        Me.TxtPCVAT.Name = "TxtPCVAT"
        Me.TxtPCVAT.Size = New System.Drawing.Size(58, 20)
        Me.TxtPCVAT.TabIndex = 11
        Me.TxtPCVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPIVAT
        '
        Me.TxtPIVAT.Enabled = False
        Me.TxtPIVAT.Location = New System.Drawing.Point(139, 46)
        Me.TxtPIVAT.Name = "TxtPIVAT"
        Me.TxtPIVAT.Size = New System.Drawing.Size(58, 20)
        Me.TxtPIVAT.TabIndex = 10
        Me.TxtPIVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPPNET
        '
        Me.TxtPPNET.Enabled = False
        Me.TxtPPNET.Location = New System.Drawing.Point(75, 151)
        Me.TxtPPNET.Name = "TxtPPNET"
        Me.TxtPPNET.Size = New System.Drawing.Size(58, 20)
        Me.TxtPPNET.TabIndex = 9
        Me.TxtPPNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPRNET
        '
        Me.TxtPRNET.Enabled = False
        Me.TxtPRNET.Location = New System.Drawing.Point(75, 126)
        Me.TxtPRNET.Name = "TxtPRNET"
        Me.TxtPRNET.Size = New System.Drawing.Size(58, 20)
        Me.TxtPRNET.TabIndex = 8
        Me.TxtPRNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPANET
        '
        Me.TxtPANET.Enabled = False
        Me.TxtPANET.Location = New System.Drawing.Point(75, 101)
        Me.TxtPANET.Name = "TxtPANET"
        Me.TxtPANET.Size = New System.Drawing.Size(58, 20)
        Me.TxtPANET.TabIndex = 7
        Me.TxtPANET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPCNET
        '
        Me.TxtPCNET.Enabled = False
        Me.TxtPCNET.Location = New System.Drawing.Point(75, 74)
        Me.TxtPCNET.Name = "TxtPCNET"
        Me.TxtPCNET.Size = New System.Drawing.Size(58, 20)
        Me.TxtPCNET.TabIndex = 6
        Me.TxtPCNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPINET
        '
        Me.TxtPINET.Enabled = False
        Me.TxtPINET.Location = New System.Drawing.Point(75, 46)
        Me.TxtPINET.Name = "TxtPINET"
        Me.TxtPINET.Size = New System.Drawing.Size(58, 20)
        Me.TxtPINET.TabIndex = 5
        Me.TxtPINET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblPP
        '
        Me.LblPP.AutoSize = True
        Me.LblPP.Location = New System.Drawing.Point(1, 155)
        Me.LblPP.Name = "LblPP"
        Me.LblPP.Size = New System.Drawing.Size(66, 14)
        Me.LblPP.TabIndex = 4
        Me.LblPP.Text = "Payment, PP"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 14)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Refund, PR"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Payment, PA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Credit, PC"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Invoice, PI"
        '
        'GrpCustomer
        '
        Me.GrpCustomer.Controls.Add(Me.Label19)
        Me.GrpCustomer.Controls.Add(Me.Label22)
        Me.GrpCustomer.Controls.Add(Me.TxtSRVAT)
        Me.GrpCustomer.Controls.Add(Me.TxtSPVAT)
        Me.GrpCustomer.Controls.Add(Me.TxtSAVAT)
        Me.GrpCustomer.Controls.Add(Me.TxtSCVAT)
        Me.GrpCustomer.Controls.Add(Me.TxtSIVAT)
        Me.GrpCustomer.Controls.Add(Me.TxtSRNET)
        Me.GrpCustomer.Controls.Add(Me.TxtSPNET)
        Me.GrpCustomer.Controls.Add(Me.TxtSANET)
        Me.GrpCustomer.Controls.Add(Me.TxtSCNET)
        Me.GrpCustomer.Controls.Add(Me.TxtSINET)
        Me.GrpCustomer.Controls.Add(Me.LblSR)
        Me.GrpCustomer.Controls.Add(Me.Label7)
        Me.GrpCustomer.Controls.Add(Me.Label8)
        Me.GrpCustomer.Controls.Add(Me.Label9)
        Me.GrpCustomer.Controls.Add(Me.Label10)
        Me.GrpCustomer.Location = New System.Drawing.Point(232, 12)
        Me.GrpCustomer.Name = "GrpCustomer"
        Me.GrpCustomer.Size = New System.Drawing.Size(226, 239)
        Me.GrpCustomer.TabIndex = 12
        Me.GrpCustomer.TabStop = False
        Me.GrpCustomer.Text = "Customer"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(192, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(27, 14)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "VAT"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(127, 14)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(26, 14)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "Nett"
        '
        'TxtSRVAT
        '
        Me.TxtSRVAT.Enabled = False
        Me.TxtSRVAT.Location = New System.Drawing.Point(156, 155)
        Me.TxtSRVAT.Name = "TxtSRVAT"
        Me.TxtSRVAT.Size = New System.Drawing.Size(66, 20)
        Me.TxtSRVAT.TabIndex = 14
        Me.TxtSRVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSPVAT
        '
        Me.TxtSPVAT.Enabled = False
        Me.TxtSPVAT.Location = New System.Drawing.Point(156, 130)
        Me.TxtSPVAT.Name = "TxtSPVAT"
        Me.TxtSPVAT.Size = New System.Drawing.Size(66, 20)
        Me.TxtSPVAT.TabIndex = 13
        Me.TxtSPVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSAVAT
        '
        Me.TxtSAVAT.Enabled = False
        Me.TxtSAVAT.Location = New System.Drawing.Point(156, 106)
        Me.TxtSAVAT.Name = "TxtSAVAT"
        Me.TxtSAVAT.Size = New System.Drawing.Size(66, 20)
        Me.TxtSAVAT.TabIndex = 12
        Me.TxtSAVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSCVAT
        '
        Me.TxtSCVAT.Enabled = False
        Me.TxtSCVAT.Location = New System.Drawing.Point(156, 79)
        Me.TxtSCVAT.Name = "TxtSCVAT"
        Me.TxtSCVAT.Size = New System.Drawing.Size(66, 20)
        Me.TxtSCVAT.TabIndex = 11
        Me.TxtSCVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSIVAT
        '
        Me.TxtSIVAT.Enabled = False
        Me.TxtSIVAT.Location = New System.Drawing.Point(156, 51)
        Me.TxtSIVAT.Name = "TxtSIVAT"
        Me.TxtSIVAT.Size = New System.Drawing.Size(66, 20)
        Me.TxtSIVAT.TabIndex = 10
        Me.TxtSIVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSRNET
        '
        Me.TxtSRNET.Enabled = False
        Me.TxtSRNET.Location = New System.Drawing.Point(88, 155)
        Me.TxtSRNET.Name = "TxtSRNET"
        Me.TxtSRNET.Size = New System.Drawing.Size(66, 20)
        Me.TxtSRNET.TabIndex = 9
        Me.TxtSRNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSPNET
        '
        Me.TxtSPNET.Enabled = False
        Me.TxtSPNET.Location = New System.Drawing.Point(88, 130)
        Me.TxtSPNET.Name = "TxtSPNET"
        Me.TxtSPNET.Size = New System.Drawing.Size(66, 20)
        Me.TxtSPNET.TabIndex = 8
        Me.TxtSPNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSANET
        '
        Me.TxtSANET.Enabled = False
        Me.TxtSANET.Location = New System.Drawing.Point(88, 106)
        Me.TxtSANET.Name = "TxtSANET"
        Me.TxtSANET.Size = New System.Drawing.Size(66, 20)
        Me.TxtSANET.TabIndex = 7
        Me.TxtSANET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSCNET
        '
        Me.TxtSCNET.Enabled = False
        Me.TxtSCNET.Location = New System.Drawing.Point(88, 79)
        Me.TxtSCNET.Name = "TxtSCNET"
        Me.TxtSCNET.Size = New System.Drawing.Size(66, 20)
        Me.TxtSCNET.TabIndex = 6
        Me.TxtSCNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSINET
        '
        Me.TxtSINET.Enabled = False
        Me.TxtSINET.Location = New System.Drawing.Point(88, 51)
        Me.TxtSINET.Name = "TxtSINET"
        Me.TxtSINET.Size = New System.Drawing.Size(66, 20)
        Me.TxtSINET.TabIndex = 5
        Me.TxtSINET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblSR
        '
        Me.LblSR.AutoSize = True
        Me.LblSR.Location = New System.Drawing.Point(7, 159)
        Me.LblSR.Name = "LblSR"
        Me.LblSR.Size = New System.Drawing.Size(63, 14)
        Me.LblSR.TabIndex = 4
        Me.LblSR.Text = "Receipt, SR"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 14)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Payment, SP"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 109)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 14)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Receipt, SA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 14)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Credit, SC"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 14)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Invoice, SI"
        '
        'GrpBank
        '
        Me.GrpBank.Controls.Add(Me.Label23)
        Me.GrpBank.Controls.Add(Me.Label24)
        Me.GrpBank.Controls.Add(Me.TxtCPVAT)
        Me.GrpBank.Controls.Add(Me.TxtCRVAT)
        Me.GrpBank.Controls.Add(Me.TxtVPVAT)
        Me.GrpBank.Controls.Add(Me.TxtVRVAT)
        Me.GrpBank.Controls.Add(Me.TxtBPVAT)
        Me.GrpBank.Controls.Add(Me.TxtBRVAT)
        Me.GrpBank.Controls.Add(Me.TxtCPNET)
        Me.GrpBank.Controls.Add(Me.Label16)
        Me.GrpBank.Controls.Add(Me.TxtCRNET)
        Me.GrpBank.Controls.Add(Me.TxtVPNET)
        Me.GrpBank.Controls.Add(Me.TxtVRNET)
        Me.GrpBank.Controls.Add(Me.TxtBPNET)
        Me.GrpBank.Controls.Add(Me.TxtBRNET)
        Me.GrpBank.Controls.Add(Me.Label11)
        Me.GrpBank.Controls.Add(Me.Label12)
        Me.GrpBank.Controls.Add(Me.Label13)
        Me.GrpBank.Controls.Add(Me.Label14)
        Me.GrpBank.Controls.Add(Me.Label15)
        Me.GrpBank.Location = New System.Drawing.Point(464, 12)
        Me.GrpBank.Name = "GrpBank"
        Me.GrpBank.Size = New System.Drawing.Size(220, 239)
        Me.GrpBank.TabIndex = 13
        Me.GrpBank.TabStop = False
        Me.GrpBank.Text = "Bank"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(189, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 14)
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "VAT"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(132, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 14)
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "Nett"
        '
        'TxtCPVAT
        '
        Me.TxtCPVAT.Enabled = False
        Me.TxtCPVAT.Location = New System.Drawing.Point(162, 181)
        Me.TxtCPVAT.Name = "TxtCPVAT"
        Me.TxtCPVAT.Size = New System.Drawing.Size(55, 20)
        Me.TxtCPVAT.TabIndex = 17
        Me.TxtCPVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCRVAT
        '
        Me.TxtCRVAT.Enabled = False
        Me.TxtCRVAT.Location = New System.Drawing.Point(162, 155)
        Me.TxtCRVAT.Name = "TxtCRVAT"
        Me.TxtCRVAT.Size = New System.Drawing.Size(55, 20)
        Me.TxtCRVAT.TabIndex = 16
        Me.TxtCRVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtVPVAT
        '
        Me.TxtVPVAT.Enabled = False
        Me.TxtVPVAT.Location = New System.Drawing.Point(162, 130)
        Me.TxtVPVAT.Name = "TxtVPVAT"
        Me.TxtVPVAT.Size = New System.Drawing.Size(55, 20)
        Me.TxtVPVAT.TabIndex = 15
        Me.TxtVPVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtVRVAT
        '
        Me.TxtVRVAT.Enabled = False
        Me.TxtVRVAT.Location = New System.Drawing.Point(162, 106)
        Me.TxtVRVAT.Name = "TxtVRVAT"
        Me.TxtVRVAT.Size = New System.Drawing.Size(55, 20)
        Me.TxtVRVAT.TabIndex = 14
        Me.TxtVRVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBPVAT
        '
        Me.TxtBPVAT.Enabled = False
        Me.TxtBPVAT.Location = New System.Drawing.Point(162, 79)
        Me.TxtBPVAT.Name = "TxtBPVAT"
        Me.TxtBPVAT.Size = New System.Drawing.Size(55, 20)
        Me.TxtBPVAT.TabIndex = 13
        Me.TxtBPVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBRVAT
        '
        Me.TxtBRVAT.Enabled = False
        Me.TxtBRVAT.Location = New System.Drawing.Point(162, 51)
        Me.TxtBRVAT.Name = "TxtBRVAT"
        Me.TxtBRVAT.Size = New System.Drawing.Size(55, 20)
        Me.TxtBRVAT.TabIndex = 12
        Me.TxtBRVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCPNET
        '
        Me.TxtCPNET.Enabled = False
        Me.TxtCPNET.Location = New System.Drawing.Point(106, 181)
        Me.TxtCPNET.Name = "TxtCPNET"
        Me.TxtCPNET.Size = New System.Drawing.Size(53, 20)
        Me.TxtCPNET.TabIndex = 11
        Me.TxtCPNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 185)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 14)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Card Payment, CP"
        '
        'TxtCRNET
        '
        Me.TxtCRNET.Enabled = False
        Me.TxtCRNET.Location = New System.Drawing.Point(106, 155)
        Me.TxtCRNET.Name = "TxtCRNET"
        Me.TxtCRNET.Size = New System.Drawing.Size(53, 20)
        Me.TxtCRNET.TabIndex = 9
        Me.TxtCRNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtVPNET
        '
        Me.TxtVPNET.Enabled = False
        Me.TxtVPNET.Location = New System.Drawing.Point(106, 130)
        Me.TxtVPNET.Name = "TxtVPNET"
        Me.TxtVPNET.Size = New System.Drawing.Size(53, 20)
        Me.TxtVPNET.TabIndex = 8
        Me.TxtVPNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtVRNET
        '
        Me.TxtVRNET.Enabled = False
        Me.TxtVRNET.Location = New System.Drawing.Point(106, 106)
        Me.TxtVRNET.Name = "TxtVRNET"
        Me.TxtVRNET.Size = New System.Drawing.Size(53, 20)
        Me.TxtVRNET.TabIndex = 7
        Me.TxtVRNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBPNET
        '
        Me.TxtBPNET.Enabled = False
        Me.TxtBPNET.Location = New System.Drawing.Point(106, 79)
        Me.TxtBPNET.Name = "TxtBPNET"
        Me.TxtBPNET.Size = New System.Drawing.Size(53, 20)
        Me.TxtBPNET.TabIndex = 6
        Me.TxtBPNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBRNET
        '
        Me.TxtBRNET.Enabled = False
        Me.TxtBRNET.Location = New System.Drawing.Point(106, 51)
        Me.TxtBRNET.Name = "TxtBRNET"
        Me.TxtBRNET.Size = New System.Drawing.Size(53, 20)
        Me.TxtBRNET.TabIndex = 5
        Me.TxtBRNET.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 159)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 14)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Card Receipt, CR"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 134)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 14)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Visa Payment, VP"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 109)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 14)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Visa Receipt,VR"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 82)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 14)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Bank Payment,BP"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 14)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Bank Receipt, BR"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtJC)
        Me.GroupBox1.Controls.Add(Me.TxtJD)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Location = New System.Drawing.Point(690, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 239)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Nominal"
        '
        'TxtJC
        '
        Me.TxtJC.Enabled = False
        Me.TxtJC.Location = New System.Drawing.Point(104, 80)
        Me.TxtJC.Name = "TxtJC"
        Me.TxtJC.Size = New System.Drawing.Size(61, 20)
        Me.TxtJC.TabIndex = 6
        Me.TxtJC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtJD
        '
        Me.TxtJD.Enabled = False
        Me.TxtJD.Location = New System.Drawing.Point(104, 52)
        Me.TxtJD.Name = "TxtJD"
        Me.TxtJD.Size = New System.Drawing.Size(61, 20)
        Me.TxtJD.TabIndex = 5
        Me.TxtJD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 83)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 14)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Journal Credit,JC"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 55)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(87, 14)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Journal Debit, JD"
        '
        'FrmTransTotals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(860, 294)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GrpBank)
        Me.Controls.Add(Me.GrpCustomer)
        Me.Controls.Add(Me.GrpSupplier)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTransTotals"
        Me.Text = "Transaction Totals"
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GrpSupplier.ResumeLayout(False)
        Me.GrpSupplier.PerformLayout()
        Me.GrpCustomer.ResumeLayout(False)
        Me.GrpCustomer.PerformLayout()
        Me.GrpBank.ResumeLayout(False)
        Me.GrpBank.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PnlCommandBoxes As Panel
    Friend WithEvents BtnSFSave As Button
    Friend WithEvents BtnClose As Button
    Friend WithEvents GrpSupplier As GroupBox
    Friend WithEvents LblPP As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtPPNET As TextBox
    Friend WithEvents TxtPRNET As TextBox
    Friend WithEvents TxtPANET As TextBox
    Friend WithEvents TxtPCNET As TextBox
    Friend WithEvents TxtPINET As TextBox
    Friend WithEvents GrpCustomer As GroupBox
    Friend WithEvents TxtSRNET As TextBox
    Friend WithEvents TxtSPNET As TextBox
    Friend WithEvents TxtSANET As TextBox
    Friend WithEvents TxtSCNET As TextBox
    Friend WithEvents TxtSINET As TextBox
    Friend WithEvents LblSR As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents GrpBank As GroupBox
    Friend WithEvents TxtCPNET As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents TxtCRNET As TextBox
    Friend WithEvents TxtVPNET As TextBox
    Friend WithEvents TxtVRNET As TextBox
    Friend WithEvents TxtBPNET As TextBox
    Friend WithEvents TxtBRNET As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TxtJC As TextBox
    Friend WithEvents TxtJD As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents TxtPPVAT As TextBox
    Friend WithEvents TxtPRVAT As TextBox
    Friend WithEvents TxtPAVAT As TextBox
    Friend WithEvents TxtPCVAT As TextBox
    Friend WithEvents TxtPIVAT As TextBox
    Friend WithEvents TxtSRVAT As TextBox
    Friend WithEvents TxtSPVAT As TextBox
    Friend WithEvents TxtSAVAT As TextBox
    Friend WithEvents TxtSCVAT As TextBox
    Friend WithEvents TxtSIVAT As TextBox
    Friend WithEvents TxtCPVAT As TextBox
    Friend WithEvents TxtCRVAT As TextBox
    Friend WithEvents TxtVPVAT As TextBox
    Friend WithEvents TxtVRVAT As TextBox
    Friend WithEvents TxtBPVAT As TextBox
    Friend WithEvents TxtBRVAT As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
End Class
