Partial Class frmProzessor
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form-Designer generierter Code "
    Public Sub New()
        MyBase.New()

        IsInitializing = True
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        IsInitializing = False
    End Sub
    Friend WithEvents fraKanalWahl As System.Windows.Forms.GroupBox
    Friend WithEvents optKanal6 As System.Windows.Forms.RadioButton
    Friend WithEvents optKanal5 As System.Windows.Forms.RadioButton
    Friend WithEvents optKanal4 As System.Windows.Forms.RadioButton
    Friend WithEvents optKanal3 As System.Windows.Forms.RadioButton
    Friend WithEvents optKanal2 As System.Windows.Forms.RadioButton
    Friend WithEvents optKanal1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lblFaktor As System.Windows.Forms.Label
    Friend WithEvents txtMultiplikator As System.Windows.Forms.TextBox
    Friend WithEvents lblVorzeichen As System.Windows.Forms.Label
    Friend WithEvents lblVersatz As System.Windows.Forms.Label
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents txtVersatz As System.Windows.Forms.TextBox
    Friend WithEvents fraProzessor As System.Windows.Forms.GroupBox
    Friend WithEvents fraGleichung As System.Windows.Forms.GroupBox
    Friend WithEvents lblPlus As System.Windows.Forms.Label
    Friend WithEvents lblx As System.Windows.Forms.Label
    Friend WithEvents lblMultiplikatorWert As System.Windows.Forms.Label
    Friend WithEvents lblInputWert As System.Windows.Forms.Label
    Friend WithEvents lblVersatzWert As System.Windows.Forms.Label
    Friend WithEvents lblGleich As System.Windows.Forms.Label
    Friend WithEvents lblErgebnis As System.Windows.Forms.Label
    Friend WithEvents lblErgebnisWert As System.Windows.Forms.Label
    Friend WithEvents lblMultiplikatorGl As System.Windows.Forms.Label
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents lblVersatzGl As System.Windows.Forms.Label
    Friend WithEvents chkEnable As System.Windows.Forms.CheckBox
    Friend WithEvents lblRichtung As System.Windows.Forms.Label
    Friend WithEvents lblProzessor As System.Windows.Forms.Label
    Friend WithEvents lblOutGleichIn As System.Windows.Forms.Label
#End Region
    'Ressource: PlusBMP
    Private ReadOnly PlusBMP As System.Drawing.Bitmap = My.Resources.Plus
    'Ressource: MinusBMP
    Private ReadOnly MinusBMP As System.Drawing.Bitmap = My.Resources.Minus
    'Ressource: ProzessorBMP
    Private ReadOnly ProzessorBMP As System.Drawing.Bitmap = My.Resources.Prozessor
    'Ressource: NoProzessorBMP
    Private ReadOnly NoProzessorBMP As System.Drawing.Bitmap = My.Resources.NoProzessor
    Friend WithEvents fraAufsummierung As System.Windows.Forms.GroupBox
    Friend WithEvents lblErgebnis1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblErgebnisWert1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblSumme As System.Windows.Forms.Label
    Friend WithEvents lblSummeWert As System.Windows.Forms.Label
    Friend WithEvents chkKanal1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKanal2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKanal6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKanal5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKanal4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKanal3 As System.Windows.Forms.CheckBox
    Friend WithEvents fraWerkzeugkorrektur As System.Windows.Forms.GroupBox
    Friend WithEvents lblSumme1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSummeWert1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblOutput As Label
    Friend WithEvents lblOutputWert As Label
    Friend WithEvents lblOffset As Label
    Friend WithEvents txtOffset As TextBox
    Friend WithEvents cmdRezise As Button
    Friend WithEvents fraWerkzeugTabelle As GroupBox
    Friend WithEvents txtWerkzeug1 As TextBox
    Friend WithEvents lblWerkzeug1 As Label
End Class
