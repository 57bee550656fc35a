' A partial Windows Forms class that declares the form's controls as fields: text boxes named for
' discount quantities and percentages, an opening quantity, and a location, plus many numbered
' labels and one group box. Because the class is partial, these fields join the form's other
' declarations into one class. The osetupdata field is the only public member.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmStockStructure
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so any method in this class can handle its
    ''' events with a Handles clause. Each field holds Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents txtSFDisc3Percent As System.Windows.Forms.TextBox
    Friend WithEvents txtSFDisc4Qty As System.Windows.Forms.TextBox
    Friend WithEvents txtSFDisc4Percent As System.Windows.Forms.TextBox
    Friend WithEvents txtSFDisc5Qty As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txtSFDisc1Percent As System.Windows.Forms.TextBox
    Friend WithEvents txtSFDisc2Qty As System.Windows.Forms.TextBox
    Friend WithEvents txtSFDisc2Percent As System.Windows.Forms.TextBox
    Friend WithEvents txtSFDisc3Qty As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txtSFOpeningQty As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents txtSFLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label125 As System.Windows.Forms.Label

    ''' <summary>
    ''' This field is typed as Object, so calling its members needs late binding under Option Strict
    ''' Off, and a misspelled member fails only at run time. It holds Nothing until some code
    ''' assigns it.
    ''' </summary>
    Public osetupdata As Object
End Class
