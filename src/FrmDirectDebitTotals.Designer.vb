<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDirectDebitTotals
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDirectDebitTotals))
        Me.GrpSupplier = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtPaidUnallocated = New System.Windows.Forms.TextBox()
        Me.TxtPaidAllocated = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnSFSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtUnpaidAllocated = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtRepresentedUnpaidAllocated = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtRepresentedUnallocated = New System.Windows.Forms.TextBox()
        Me.TxtRepresentedAllocated = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtIndemityClaimedAllocated = New System.Windows.Forms.TextBox()
        Me.GrpSupplier.SuspendLayout()
        Me.PnlCommandBoxes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpSupplier
        '
        Me.GrpSupplier.Controls.Add(Me.Label17)
        Me.GrpSupplier.Controls.Add(Me.TxtPaidUnallocated)
        Me.GrpSupplier.Controls.Add(Me.TxtPaidAllocated)
        Me.GrpSupplier.Controls.Add(Me.Label2)
        Me.GrpSupplier.Controls.Add(Me.Label1)
        Me.GrpSupplier.Location = New System.Drawing.Point(16, 13)
        Me.GrpSupplier.Name = "GrpSupplier"
        Me.GrpSupplier.Size = New System.Drawing.Size(186, 122)
        Me.GrpSupplier.TabIndex = 16
        Me.GrpSupplier.TabStop = False
        Me.GrpSupplier.Text = "Paid"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(106, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(44, 14)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Amount"
        '
        'TxtPaidUnallocated
        '
        Me.TxtPaidUnallocated.Enabled = False
        Me.TxtPaidUnallocated.Location = New System.Drawing.Point(96, 74)
        Me.TxtPaidUnallocated.Name = "TxtPaidUnallocated"
        Me.TxtPaidUnallocated.Size = New System.Drawing.Size(71, 20)
        Me.TxtPaidUnallocated.TabIndex = 6
        Me.TxtPaidUnallocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPaidAllocated
        '
        Me.TxtPaidAllocated.Enabled = False
        Me.TxtPaidAllocated.Location = New System.Drawing.Point(96, 46)
        Me.TxtPaidAllocated.Name = "TxtPaidAllocated"
        Me.TxtPaidAllocated.Size = New System.Drawing.Size(71, 20)
        Me.TxtPaidAllocated.TabIndex = 5
        Me.TxtPaidAllocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Unallocated"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Allocated"
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnClose)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnSFSave)
        Me.PnlCommandBoxes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(0, 289)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(625, 32)
        Me.PnlCommandBoxes.TabIndex = 15
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnClose.Location = New System.Drawing.Point(538, 4)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 25)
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtUnpaidAllocated)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 141)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(186, 122)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Unpaid"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 14)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Amount"
        '
        'TxtUnpaidAllocated
        '
        Me.TxtUnpaidAllocated.Enabled = False
        Me.TxtUnpaidAllocated.Location = New System.Drawing.Point(96, 46)
        Me.TxtUnpaidAllocated.Name = "TxtUnpaidAllocated"
        Me.TxtUnpaidAllocated.Size = New System.Drawing.Size(71, 20)
        Me.TxtUnpaidAllocated.TabIndex = 5
        Me.TxtUnpaidAllocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TxtRepresentedUnpaidAllocated)
        Me.GroupBox2.Location = New System.Drawing.Point(221, 141)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(186, 122)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Represented Unpaid"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 14)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Amount"
        '
        'TxtRepresentedUnpaidAllocated
        '
        Me.TxtRepresentedUnpaidAllocated.Enabled = False
        Me.TxtRepresentedUnpaidAllocated.Location = New System.Drawing.Point(96, 46)
        Me.TxtRepresentedUnpaidAllocated.Name = "TxtRepresentedUnpaidAllocated"
        Me.TxtRepresentedUnpaidAllocated.Size = New System.Drawing.Size(71, 20)
        Me.TxtRepresentedUnpaidAllocated.TabIndex = 5
        Me.TxtRepresentedUnpaidAllocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TxtRepresentedUnallocated)
        Me.GroupBox3.Controls.Add(Me.TxtRepresentedAllocated)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Location = New System.Drawing.Point(221, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(186, 122)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Represented"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(106, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 14)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Amount"
        '
        'TxtRepresentedUnallocated
        '
        Me.TxtRepresentedUnallocated.Enabled = False
        Me.TxtRepresentedUnallocated.Location = New System.Drawing.Point(96, 74)
        Me.TxtRepresentedUnallocated.Name = "TxtRepresentedUnallocated"
        Me.TxtRepresentedUnallocated.Size = New System.Drawing.Size(71, 20)
        Me.TxtRepresentedUnallocated.TabIndex = 6
        Me.TxtRepresentedUnallocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRepresentedAllocated
        '
        Me.TxtRepresentedAllocated.Enabled = False
        Me.TxtRepresentedAllocated.Location = New System.Drawing.Point(96, 46)
        Me.TxtRepresentedAllocated.Name = "TxtRepresentedAllocated"
        Me.TxtRepresentedAllocated.Size = New System.Drawing.Size(71, 20)
        Me.TxtRepresentedAllocated.TabIndex = 5
        Me.TxtRepresentedAllocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 14)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Unallocated"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 14)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Allocated"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.TxtIndemityClaimedAllocated)
        Me.GroupBox4.Location = New System.Drawing.Point(428, 13)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(186, 122)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Indemnity Claimed"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 14)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Amount"
        '
        'TxtIndemityClaimedAllocated
        '
        Me.TxtIndemityClaimedAllocated.Enabled = False
        Me.TxtIndemityClaimedAllocated.Location = New System.Drawing.Point(98, 46)
        Me.TxtIndemityClaimedAllocated.Name = "TxtIndemityClaimedAllocated"
        Me.TxtIndemityClaimedAllocated.Size = New System.Drawing.Size(70, 20)
        Me.TxtIndemityClaimedAllocated.TabIndex = 5
        Me.TxtIndemityClaimedAllocated.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmDirectDebitTotals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(625, 321)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GrpSupplier)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDirectDebitTotals"
        Me.Text = "Direct Debit Totals"
        Me.GrpSupplier.ResumeLayout(False)
        Me.GrpSupplier.PerformLayout()
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpSupplier As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtPaidUnallocated As System.Windows.Forms.TextBox
    Friend WithEvents TxtPaidAllocated As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PnlCommandBoxes As System.Windows.Forms.Panel
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnSFSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtUnpaidAllocated As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtRepresentedUnpaidAllocated As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtRepresentedUnallocated As System.Windows.Forms.TextBox
    Friend WithEvents TxtRepresentedAllocated As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtIndemityClaimedAllocated As System.Windows.Forms.TextBox
End Class
