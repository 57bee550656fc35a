Partial Class frmNCALLStructure
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtNFMessagesTexted As System.Windows.Forms.TextBox
    Public WithEvents TxtNFMessagesFaxed As System.Windows.Forms.TextBox
    Public WithEvents TxtNFMessagesRelayed As System.Windows.Forms.TextBox
    Public WithEvents TxtNFOOH As System.Windows.Forms.TextBox
    Public WithEvents TxtNFOutgoingCalls As System.Windows.Forms.TextBox
End Class
