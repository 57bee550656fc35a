Partial Class FrmObteTra
    Inherits System.Windows.Forms.Form

    Friend WithEvents BtnDirectDebitStructure As Button
    Friend WithEvents TxtBoxNCALLFolder As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents TxtBoxDirectDebitFolder As TextBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents colValidationErrorMessage As DataGridViewTextBoxColumn
    Friend WithEvents colValidationRow As DataGridViewTextBoxColumn
    Friend WithEvents colVaidationColumn As DataGridViewTextBoxColumn
    Friend WithEvents lblNumberOfFailedFilesQty As Label
    Friend WithEvents lblNumberOfSuccessfulFilesQty As Label
    Friend WithEvents lblNumberOfFilesProcessedQty As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents resetCountersButton As Button
    Friend WithEvents CountDownTimer As Timer
    Friend WithEvents lblCountDown As Label
    Friend WithEvents BtnJalmeTor As Button
    Friend WithEvents BtnBelvelia As Button
    Friend WithEvents ChkBoxBelvelia As CheckBox
    Friend WithEvents ChkBoxBOM As CheckBox
    Friend WithEvents Button1 As Button
    Friend WithEvents ChkBoxPriceList As CheckBox
    Friend WithEvents BtnBOMStructure As Button
    Friend WithEvents BtnPriceList As Button
    Friend WithEvents ChkBoxPriceListLinkCustomers As CheckBox
    Friend WithEvents mtbActivated As Button
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents BtnStockStructure As Button
    Friend WithEvents SelectedColumn As DataGridViewCheckBoxColumn
    Friend WithEvents CompanyNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents DataPathColumn As DataGridViewTextBoxColumn
    Friend WithEvents ChkBoxStock As CheckBox
    Friend WithEvents Label18 As Label
    Friend WithEvents TxtBoxBOMFolder As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtBoxStockFolder As TextBox
End Class
