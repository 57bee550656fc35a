<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJalmeTor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJalmeTor))
        Me.PnlCommandBoxes = New System.Windows.Forms.Panel
        Me.BtnFind = New System.Windows.Forms.Button
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.BtnRestoreFromFile = New System.Windows.Forms.Button
        Me.BtnStoreToFile = New System.Windows.Forms.Button
        Me.BtnPACancel = New System.Windows.Forms.Button
        Me.BtnPASave = New System.Windows.Forms.Button
        Me.TabJalmeTor = New System.Windows.Forms.TabControl
        Me.TabSagetonCallMapping = New System.Windows.Forms.TabPage
        Me.DataGridViewSagenCallMapping = New System.Windows.Forms.DataGridView
        Me.AutoNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SageProductCode = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.SageDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.nCallType = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.ncallCodeOrDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabSchemaToSage = New System.Windows.Forms.TabPage
        Me.DataGridViewSchemeSageMapping = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.nCallScheme = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SageCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CallsAnsweredSageCode = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.GrpFileDtls = New System.Windows.Forms.GroupBox
        Me.BtnBrowseForFile = New System.Windows.Forms.Button
        Me.TxtDefaultLocation = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.TxtNoOfHeadingLines = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.PnlCommandBoxes.SuspendLayout()
        Me.TabJalmeTor.SuspendLayout()
        Me.TabSagetonCallMapping.SuspendLayout()
        CType(Me.DataGridViewSagenCallMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSchemaToSage.SuspendLayout()
        CType(Me.DataGridViewSchemeSageMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFileDtls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlCommandBoxes
        '
        Me.PnlCommandBoxes.BackColor = System.Drawing.Color.White
        Me.PnlCommandBoxes.Controls.Add(Me.BtnFind)
        Me.PnlCommandBoxes.Controls.Add(Me.txtFind)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnRestoreFromFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnStoreToFile)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnPACancel)
        Me.PnlCommandBoxes.Controls.Add(Me.BtnPASave)
        Me.PnlCommandBoxes.Location = New System.Drawing.Point(0, 489)
        Me.PnlCommandBoxes.Name = "PnlCommandBoxes"
        Me.PnlCommandBoxes.Size = New System.Drawing.Size(1026, 30)
        Me.PnlCommandBoxes.TabIndex = 132
        '
        'BtnFind
        '
        Me.BtnFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnFind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFind.Location = New System.Drawing.Point(721, 1)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(104, 25)
        Me.BtnFind.TabIndex = 5
        Me.BtnFind.Text = "Find"
        Me.BtnFind.UseVisualStyleBackColor = False
        '
        'txtFind
        '
        Me.txtFind.Location = New System.Drawing.Point(391, 4)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(324, 20)
        Me.txtFind.TabIndex = 4
        '
        'BtnRestoreFromFile
        '
        Me.BtnRestoreFromFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnRestoreFromFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRestoreFromFile.Location = New System.Drawing.Point(264, 3)
        Me.BtnRestoreFromFile.Name = "BtnRestoreFromFile"
        Me.BtnRestoreFromFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnRestoreFromFile.TabIndex = 3
        Me.BtnRestoreFromFile.Text = "Restore From file"
        Me.BtnRestoreFromFile.UseVisualStyleBackColor = False
        Me.BtnRestoreFromFile.Visible = False
        '
        'BtnStoreToFile
        '
        Me.BtnStoreToFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnStoreToFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStoreToFile.Location = New System.Drawing.Point(135, 2)
        Me.BtnStoreToFile.Name = "BtnStoreToFile"
        Me.BtnStoreToFile.Size = New System.Drawing.Size(104, 25)
        Me.BtnStoreToFile.TabIndex = 2
        Me.BtnStoreToFile.Text = "Store To File"
        Me.BtnStoreToFile.UseVisualStyleBackColor = False
        Me.BtnStoreToFile.Visible = False
        '
        'BtnPACancel
        '
        Me.BtnPACancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnPACancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPACancel.Location = New System.Drawing.Point(911, 5)
        Me.BtnPACancel.Name = "BtnPACancel"
        Me.BtnPACancel.Size = New System.Drawing.Size(104, 25)
        Me.BtnPACancel.TabIndex = 1
        Me.BtnPACancel.Text = "&Cancel"
        Me.BtnPACancel.UseVisualStyleBackColor = False
        '
        'BtnPASave
        '
        Me.BtnPASave.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BtnPASave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPASave.Location = New System.Drawing.Point(3, 3)
        Me.BtnPASave.Name = "BtnPASave"
        Me.BtnPASave.Size = New System.Drawing.Size(104, 25)
        Me.BtnPASave.TabIndex = 0
        Me.BtnPASave.Text = "&Save"
        Me.BtnPASave.UseVisualStyleBackColor = False
        '
        'TabJalmeTor
        '
        Me.TabJalmeTor.Controls.Add(Me.TabSagetonCallMapping)
        Me.TabJalmeTor.Controls.Add(Me.TabSchemaToSage)
        Me.TabJalmeTor.Location = New System.Drawing.Point(4, 0)
        Me.TabJalmeTor.Name = "TabJalmeTor"
        Me.TabJalmeTor.SelectedIndex = 0
        Me.TabJalmeTor.Size = New System.Drawing.Size(1023, 448)
        Me.TabJalmeTor.TabIndex = 133
        '
        'TabSagetonCallMapping
        '
        Me.TabSagetonCallMapping.Controls.Add(Me.DataGridViewSagenCallMapping)
        Me.TabSagetonCallMapping.Location = New System.Drawing.Point(4, 23)
        Me.TabSagetonCallMapping.Name = "TabSagetonCallMapping"
        Me.TabSagetonCallMapping.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSagetonCallMapping.Size = New System.Drawing.Size(1015, 421)
        Me.TabSagetonCallMapping.TabIndex = 0
        Me.TabSagetonCallMapping.Text = "Sage-nCall Mapping"
        Me.TabSagetonCallMapping.UseVisualStyleBackColor = True
        '
        'DataGridViewSagenCallMapping
        '
        Me.DataGridViewSagenCallMapping.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewSagenCallMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSagenCallMapping.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AutoNo, Me.SageProductCode, Me.SageDescription, Me.nCallType, Me.ncallCodeOrDescription})
        Me.DataGridViewSagenCallMapping.Location = New System.Drawing.Point(6, 6)
        Me.DataGridViewSagenCallMapping.Name = "DataGridViewSagenCallMapping"
        Me.DataGridViewSagenCallMapping.Size = New System.Drawing.Size(1002, 407)
        Me.DataGridViewSagenCallMapping.TabIndex = 0
        '
        'AutoNo
        '
        Me.AutoNo.HeaderText = "Autno"
        Me.AutoNo.Name = "AutoNo"
        Me.AutoNo.Visible = False
        '
        'SageProductCode
        '
        Me.SageProductCode.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.SageProductCode.HeaderText = "Sage Product Code"
        Me.SageProductCode.Name = "SageProductCode"
        Me.SageProductCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SageProductCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.SageProductCode.Width = 200
        '
        'SageDescription
        '
        Me.SageDescription.HeaderText = "Sage Description"
        Me.SageDescription.Name = "SageDescription"
        Me.SageDescription.ReadOnly = True
        Me.SageDescription.Width = 300
        '
        'nCallType
        '
        Me.nCallType.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.nCallType.HeaderText = "nCall Type"
        Me.nCallType.Items.AddRange(New Object() {"Scheme", "Billing Extra", "Calls Patched", "Calls Answered"})
        Me.nCallType.Name = "nCallType"
        Me.nCallType.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.nCallType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.nCallType.Width = 150
        '
        'ncallCodeOrDescription
        '
        Me.ncallCodeOrDescription.HeaderText = "nCall Code Or Description"
        Me.ncallCodeOrDescription.Name = "ncallCodeOrDescription"
        Me.ncallCodeOrDescription.Width = 400
        '
        'TabSchemaToSage
        '
        Me.TabSchemaToSage.Controls.Add(Me.DataGridViewSchemeSageMapping)
        Me.TabSchemaToSage.Location = New System.Drawing.Point(4, 23)
        Me.TabSchemaToSage.Name = "TabSchemaToSage"
        Me.TabSchemaToSage.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSchemaToSage.Size = New System.Drawing.Size(1015, 421)
        Me.TabSchemaToSage.TabIndex = 1
        Me.TabSchemaToSage.Text = "Schema to Sage Mapping"
        Me.TabSchemaToSage.UseVisualStyleBackColor = True
        '
        'DataGridViewSchemeSageMapping
        '
        Me.DataGridViewSchemeSageMapping.AllowUserToAddRows = False
        Me.DataGridViewSchemeSageMapping.AllowUserToDeleteRows = False
        Me.DataGridViewSchemeSageMapping.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewSchemeSageMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSchemeSageMapping.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.nCallScheme, Me.SageCode, Me.CallsAnsweredSageCode})
        Me.DataGridViewSchemeSageMapping.Location = New System.Drawing.Point(6, 6)
        Me.DataGridViewSchemeSageMapping.Name = "DataGridViewSchemeSageMapping"
        Me.DataGridViewSchemeSageMapping.Size = New System.Drawing.Size(1003, 407)
        Me.DataGridViewSchemeSageMapping.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Autono"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'nCallScheme
        '
        Me.nCallScheme.HeaderText = "nCall Scheme"
        Me.nCallScheme.Name = "nCallScheme"
        Me.nCallScheme.Width = 400
        '
        'SageCode
        '
        Me.SageCode.HeaderText = "Sage Product Code for Scheme"
        Me.SageCode.Name = "SageCode"
        Me.SageCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SageCode.Width = 300
        '
        'CallsAnsweredSageCode
        '
        Me.CallsAnsweredSageCode.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.CallsAnsweredSageCode.HeaderText = "Sage Code for Calls Answered (for this scheme)"
        Me.CallsAnsweredSageCode.Name = "CallsAnsweredSageCode"
        Me.CallsAnsweredSageCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CallsAnsweredSageCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.CallsAnsweredSageCode.Width = 250
        '
        'GrpFileDtls
        '
        Me.GrpFileDtls.Controls.Add(Me.BtnBrowseForFile)
        Me.GrpFileDtls.Controls.Add(Me.TxtDefaultLocation)
        Me.GrpFileDtls.Controls.Add(Me.Label41)
        Me.GrpFileDtls.Controls.Add(Me.TxtNoOfHeadingLines)
        Me.GrpFileDtls.Controls.Add(Me.Label40)
        Me.GrpFileDtls.Location = New System.Drawing.Point(3, 448)
        Me.GrpFileDtls.Name = "GrpFileDtls"
        Me.GrpFileDtls.Size = New System.Drawing.Size(1039, 37)
        Me.GrpFileDtls.TabIndex = 134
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
        Me.TxtDefaultLocation.Location = New System.Drawing.Point(132, 10)
        Me.TxtDefaultLocation.Name = "TxtDefaultLocation"
        Me.TxtDefaultLocation.Size = New System.Drawing.Size(818, 20)
        Me.TxtDefaultLocation.TabIndex = 49
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 12)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(109, 14)
        Me.Label41.TabIndex = 119
        Me.Label41.Text = "Settings File Location"
        '
        'TxtNoOfHeadingLines
        '
        Me.TxtNoOfHeadingLines.Location = New System.Drawing.Point(140, 10)
        Me.TxtNoOfHeadingLines.Name = "TxtNoOfHeadingLines"
        Me.TxtNoOfHeadingLines.Size = New System.Drawing.Size(28, 20)
        Me.TxtNoOfHeadingLines.TabIndex = 48
        Me.TxtNoOfHeadingLines.Text = "1"
        Me.TxtNoOfHeadingLines.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 12)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(106, 14)
        Me.Label40.TabIndex = 117
        Me.Label40.Text = "No Of Heading Lines"
        Me.Label40.Visible = False
        '
        'frmJalmeTor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 523)
        Me.Controls.Add(Me.GrpFileDtls)
        Me.Controls.Add(Me.TabJalmeTor)
        Me.Controls.Add(Me.PnlCommandBoxes)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmJalmeTor"
        Me.Text = "frmJalmeTor"
        Me.PnlCommandBoxes.ResumeLayout(False)
        Me.PnlCommandBoxes.PerformLayout()
        Me.TabJalmeTor.ResumeLayout(False)
        Me.TabSagetonCallMapping.ResumeLayout(False)
        CType(Me.DataGridViewSagenCallMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSchemaToSage.ResumeLayout(False)
        CType(Me.DataGridViewSchemeSageMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFileDtls.ResumeLayout(False)
        Me.GrpFileDtls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlCommandBoxes As System.Windows.Forms.Panel
    Friend WithEvents BtnFind As System.Windows.Forms.Button
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents BtnRestoreFromFile As System.Windows.Forms.Button
    Friend WithEvents BtnStoreToFile As System.Windows.Forms.Button
    Friend WithEvents BtnPACancel As System.Windows.Forms.Button
    Friend WithEvents BtnPASave As System.Windows.Forms.Button
    Friend WithEvents TabJalmeTor As System.Windows.Forms.TabControl
    Friend WithEvents TabSagetonCallMapping As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewSagenCallMapping As System.Windows.Forms.DataGridView
    Friend WithEvents TabSchemaToSage As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewSchemeSageMapping As System.Windows.Forms.DataGridView
    Friend WithEvents GrpFileDtls As System.Windows.Forms.GroupBox
    Friend WithEvents BtnBrowseForFile As System.Windows.Forms.Button
    Friend WithEvents TxtDefaultLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtNoOfHeadingLines As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nCallScheme As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SageCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CallsAnsweredSageCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents AutoNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SageProductCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents SageDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nCallType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ncallCodeOrDescription As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
