Partial Class frmNCALLStructure
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtNFAccountRef As System.Windows.Forms.TextBox
    Public WithEvents TxtNFCallsAnswered As System.Windows.Forms.TextBox
    Public WithEvents TxtNFCallsPatched As System.Windows.Forms.TextBox
    Public WithEvents TxtNFMessagesEmailed As System.Windows.Forms.TextBox
End Class
