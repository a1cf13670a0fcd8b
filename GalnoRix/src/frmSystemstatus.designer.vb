Partial Class frmSystemstatus
    Inherits System.Windows.Forms.Form

    Public WithEvents FrameKanal2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdKanal1zero As System.Windows.Forms.Button
    Public WithEvents cmdKanal1capt As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents optKanal1inch As System.Windows.Forms.RadioButton
    Public WithEvents optKanal1mm As System.Windows.Forms.RadioButton
    Public WithEvents ckbKanal1units As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal1tz As System.Windows.Forms.CheckBox
    Public WithEvents ckbKanal1us As System.Windows.Forms.CheckBox
    Public WithEvents lblTypkanal1 As System.Windows.Forms.Label
    Public WithEvents lblKanal1 As System.Windows.Forms.Label
    Public WithEvents FrameKanal1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
End Class
