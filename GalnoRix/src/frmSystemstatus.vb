' Declares, as fields of a partial Windows Forms class, the controls of a status form: one
' tooltip, six labels K1BIN6 through K6BIN6 and six check boxes ckbEnableP1 through ckbEnableP6.
Imports System.xml
Imports System.IO.Ports
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSystemstatus
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Designer container for the form's non-visual components.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public rather than Friend, so code outside the assembly can also reach this tooltip.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods bind to these labels' events through Handles clauses.
    ''' </summary>
    Friend WithEvents K1BIN6 As System.Windows.Forms.Label
    Friend WithEvents K6BIN6 As System.Windows.Forms.Label
    Friend WithEvents K5BIN6 As System.Windows.Forms.Label
    Friend WithEvents K4BIN6 As System.Windows.Forms.Label
    Friend WithEvents K3BIN6 As System.Windows.Forms.Label
    Friend WithEvents K2BIN6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Also WithEvents, so a Handles clause can react to each check box being ticked or cleared.
    ''' </summary>
    Friend WithEvents ckbEnableP1 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbEnableP3 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbEnableP2 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbEnableP6 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbEnableP5 As System.Windows.Forms.CheckBox
    Friend WithEvents ckbEnableP4 As System.Windows.Forms.CheckBox
#End Region 

End Class
