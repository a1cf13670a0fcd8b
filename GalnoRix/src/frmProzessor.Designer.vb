Partial Class frmProzessor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.fraKanalWahl = New System.Windows.Forms.GroupBox()
        Me.optKanal6 = New System.Windows.Forms.RadioButton()
        Me.optKanal5 = New System.Windows.Forms.RadioButton()
        Me.optKanal4 = New System.Windows.Forms.RadioButton()
        Me.optKanal3 = New System.Windows.Forms.RadioButton()
        Me.optKanal2 = New System.Windows.Forms.RadioButton()
        Me.optKanal1 = New System.Windows.Forms.RadioButton()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblFaktor = New System.Windows.Forms.Label()
        Me.txtMultiplikator = New System.Windows.Forms.TextBox()
        Me.lblVorzeichen = New System.Windows.Forms.Label()
        Me.lblVersatz = New System.Windows.Forms.Label()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.txtVersatz = New System.Windows.Forms.TextBox()
        Me.fraProzessor = New System.Windows.Forms.GroupBox()
        Me.lblRichtung = New System.Windows.Forms.Label()
        Me.fraGleichung = New System.Windows.Forms.GroupBox()
        Me.lblVersatzGl = New System.Windows.Forms.Label()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.lblMultiplikatorGl = New System.Windows.Forms.Label()
        Me.lblPlus = New System.Windows.Forms.Label()
        Me.lblx = New System.Windows.Forms.Label()
        Me.lblMultiplikatorWert = New System.Windows.Forms.Label()
        Me.lblInputWert = New System.Windows.Forms.Label()
        Me.lblVersatzWert = New System.Windows.Forms.Label()
        Me.lblGleich = New System.Windows.Forms.Label()
        Me.lblErgebnis = New System.Windows.Forms.Label()
        Me.lblErgebnisWert = New System.Windows.Forms.Label()
        Me.chkEnable = New System.Windows.Forms.CheckBox()
        Me.lblProzessor = New System.Windows.Forms.Label()
        Me.lblOutGleichIn = New System.Windows.Forms.Label()
        Me.fraAufsummierung = New System.Windows.Forms.GroupBox()
        Me.chkKanal6 = New System.Windows.Forms.CheckBox()
        Me.chkKanal5 = New System.Windows.Forms.CheckBox()
        Me.chkKanal4 = New System.Windows.Forms.CheckBox()
        Me.chkKanal3 = New System.Windows.Forms.CheckBox()
        Me.chkKanal2 = New System.Windows.Forms.CheckBox()
        Me.chkKanal1 = New System.Windows.Forms.CheckBox()
        Me.lblErgebnis1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblErgebnisWert1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSumme = New System.Windows.Forms.Label()
        Me.lblSummeWert = New System.Windows.Forms.Label()
        Me.fraWerkzeugkorrektur = New System.Windows.Forms.GroupBox()
        Me.lblAktiveToolOffset = New System.Windows.Forms.Label()
        Me.cmdRezise = New System.Windows.Forms.Button()
        Me.lblOffset = New System.Windows.Forms.Label()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.lblSumme1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSummeWert1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.lblOutputWert = New System.Windows.Forms.Label()
        Me.fraWerkzeugTabelle = New System.Windows.Forms.GroupBox()
        Me.cmdEinsetzen10 = New System.Windows.Forms.Button()
        Me.cmdEinsetzen9 = New System.Windows.Forms.Button()
        Me.cmdEinsetzen8 = New System.Windows.Forms.Button()
        Me.cmdEinsetzen7 = New System.Windows.Forms.Button()
        Me.lblWerkzeug10 = New System.Windows.Forms.Label()
        Me.lblWerkzeug9 = New System.Windows.Forms.Label()
        Me.lblWerkzeug8 = New System.Windows.Forms.Label()
        Me.txtWerkzeug10 = New System.Windows.Forms.TextBox()
        Me.txtWerkzeug9 = New System.Windows.Forms.TextBox()
        Me.txtWerkzeug8 = New System.Windows.Forms.TextBox()
        Me.txtWerkzeug7 = New System.Windows.Forms.TextBox()
        Me.lblWerkzeug7 = New System.Windows.Forms.Label()
        Me.lblWerkzeug6 = New System.Windows.Forms.Label()
        Me.cmdEinsetzen6 = New System.Windows.Forms.Button()
        Me.txtWerkzeug6 = New System.Windows.Forms.TextBox()
        Me.cmdEinsetzen5 = New System.Windows.Forms.Button()
        Me.cmdEinsetzen4 = New System.Windows.Forms.Button()
        Me.cmdEinsetzen3 = New System.Windows.Forms.Button()
        Me.cmdEinsetzen2 = New System.Windows.Forms.Button()
        Me.lblWerkzeug5 = New System.Windows.Forms.Label()
        Me.lblWerkzeug4 = New System.Windows.Forms.Label()
        Me.lblWerkzeug3 = New System.Windows.Forms.Label()
        Me.txtWerkzeug5 = New System.Windows.Forms.TextBox()
        Me.txtWerkzeug4 = New System.Windows.Forms.TextBox()
        Me.txtWerkzeug3 = New System.Windows.Forms.TextBox()
        Me.txtWerkzeug2 = New System.Windows.Forms.TextBox()
        Me.lblWerkzeug2 = New System.Windows.Forms.Label()
        Me.lblWerkzeug1 = New System.Windows.Forms.Label()
        Me.cmdEinsetzen1 = New System.Windows.Forms.Button()
        Me.txtWerkzeug1 = New System.Windows.Forms.TextBox()
        Me.tmrStart = New System.Windows.Forms.Timer(Me.components)
        Me.fraKanalWahl.SuspendLayout()
        Me.fraProzessor.SuspendLayout()
        Me.fraGleichung.SuspendLayout()
        Me.fraAufsummierung.SuspendLayout()
        Me.fraWerkzeugkorrektur.SuspendLayout()
        Me.fraWerkzeugTabelle.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraKanalWahl
        '
        Me.fraKanalWahl.Controls.Add(Me.optKanal6)
        Me.fraKanalWahl.Controls.Add(Me.optKanal5)
        Me.fraKanalWahl.Controls.Add(Me.optKanal4)
        Me.fraKanalWahl.Controls.Add(Me.optKanal3)
        Me.fraKanalWahl.Controls.Add(Me.optKanal2)
        Me.fraKanalWahl.Controls.Add(Me.optKanal1)
        Me.fraKanalWahl.Location = New System.Drawing.Point(8, 3)
        Me.fraKanalWahl.Name = "fraKanalWahl"
        Me.fraKanalWahl.Size = New System.Drawing.Size(210, 60)
        Me.fraKanalWahl.TabIndex = 50
        Me.fraKanalWahl.TabStop = False
        Me.fraKanalWahl.Text = "Kanal Wahl"
        '
        'optKanal6
        '
        Me.optKanal6.Location = New System.Drawing.Point(146, 37)
        Me.optKanal6.Name = "optKanal6"
        Me.optKanal6.Size = New System.Drawing.Size(62, 15)
        Me.optKanal6.TabIndex = 5
        Me.optKanal6.Text = "Kanal 6"
        Me.optKanal6.UseVisualStyleBackColor = True
        '
        'optKanal5
        '
        Me.optKanal5.Location = New System.Drawing.Point(78, 37)
        Me.optKanal5.Name = "optKanal5"
        Me.optKanal5.Size = New System.Drawing.Size(62, 15)
        Me.optKanal5.TabIndex = 4
        Me.optKanal5.Text = "Kanal 5"
        Me.optKanal5.UseVisualStyleBackColor = True
        '
        'optKanal4
        '
        Me.optKanal4.Location = New System.Drawing.Point(10, 37)
        Me.optKanal4.Name = "optKanal4"
        Me.optKanal4.Size = New System.Drawing.Size(62, 15)
        Me.optKanal4.TabIndex = 3
        Me.optKanal4.Text = "Kanal 4"
        Me.optKanal4.UseVisualStyleBackColor = True
        '
        'optKanal3
        '
        Me.optKanal3.Location = New System.Drawing.Point(146, 19)
        Me.optKanal3.Name = "optKanal3"
        Me.optKanal3.Size = New System.Drawing.Size(62, 15)
        Me.optKanal3.TabIndex = 2
        Me.optKanal3.Text = "Kanal 3"
        Me.optKanal3.UseVisualStyleBackColor = True
        '
        'optKanal2
        '
        Me.optKanal2.Location = New System.Drawing.Point(78, 19)
        Me.optKanal2.Name = "optKanal2"
        Me.optKanal2.Size = New System.Drawing.Size(62, 15)
        Me.optKanal2.TabIndex = 1
        Me.optKanal2.Text = "Kanal 2"
        Me.optKanal2.UseVisualStyleBackColor = True
        '
        'optKanal1
        '
        Me.optKanal1.Location = New System.Drawing.Point(10, 19)
        Me.optKanal1.Name = "optKanal1"
        Me.optKanal1.Size = New System.Drawing.Size(62, 15)
        Me.optKanal1.TabIndex = 0
        Me.optKanal1.Text = "Kanal 1"
        Me.optKanal1.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cmdCancel.Location = New System.Drawing.Point(361, 129)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(87, 26)
        Me.cmdCancel.TabIndex = 51
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cmdOk.Location = New System.Drawing.Point(361, 99)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(87, 26)
        Me.cmdOk.TabIndex = 52
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'lblFaktor
        '
        Me.lblFaktor.AutoSize = True
        Me.lblFaktor.Location = New System.Drawing.Point(78, 14)
        Me.lblFaktor.Name = "lblFaktor"
        Me.lblFaktor.Size = New System.Drawing.Size(66, 13)
        Me.lblFaktor.TabIndex = 54
        Me.lblFaktor.Text = "Multiplikator:"
        '
        'txtMultiplikator
        '
        Me.txtMultiplikator.Location = New System.Drawing.Point(78, 32)
        Me.txtMultiplikator.Name = "txtMultiplikator"
        Me.txtMultiplikator.Size = New System.Drawing.Size(66, 20)
        Me.txtMultiplikator.TabIndex = 55
        Me.txtMultiplikator.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblVorzeichen
        '
        Me.lblVorzeichen.AutoSize = True
        Me.lblVorzeichen.Location = New System.Drawing.Point(9, 14)
        Me.lblVorzeichen.Name = "lblVorzeichen"
        Me.lblVorzeichen.Size = New System.Drawing.Size(63, 13)
        Me.lblVorzeichen.TabIndex = 56
        Me.lblVorzeichen.Text = "Vorzeichen:"
        '
        'lblVersatz
        '
        Me.lblVersatz.AutoSize = True
        Me.lblVersatz.Location = New System.Drawing.Point(150, 14)
        Me.lblVersatz.Name = "lblVersatz"
        Me.lblVersatz.Size = New System.Drawing.Size(45, 13)
        Me.lblVersatz.TabIndex = 59
        Me.lblVersatz.Text = "Versatz:"
        '
        'cmdReset
        '
        Me.cmdReset.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cmdReset.Location = New System.Drawing.Point(361, 69)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(87, 26)
        Me.cmdReset.TabIndex = 60
        Me.cmdReset.Text = "Resetten"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'txtVersatz
        '
        Me.txtVersatz.Location = New System.Drawing.Point(150, 32)
        Me.txtVersatz.Name = "txtVersatz"
        Me.txtVersatz.Size = New System.Drawing.Size(66, 20)
        Me.txtVersatz.TabIndex = 61
        Me.txtVersatz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'fraProzessor
        '
        Me.fraProzessor.Controls.Add(Me.lblRichtung)
        Me.fraProzessor.Controls.Add(Me.txtVersatz)
        Me.fraProzessor.Controls.Add(Me.lblVersatz)
        Me.fraProzessor.Controls.Add(Me.lblFaktor)
        Me.fraProzessor.Controls.Add(Me.lblVorzeichen)
        Me.fraProzessor.Controls.Add(Me.txtMultiplikator)
        Me.fraProzessor.Location = New System.Drawing.Point(224, 3)
        Me.fraProzessor.Name = "fraProzessor"
        Me.fraProzessor.Size = New System.Drawing.Size(224, 60)
        Me.fraProzessor.TabIndex = 51
        Me.fraProzessor.TabStop = False
        Me.fraProzessor.Text = "Prozessorvariable"
        '
        'lblRichtung
        '
        Me.lblRichtung.Location = New System.Drawing.Point(24, 28)
        Me.lblRichtung.Name = "lblRichtung"
        Me.lblRichtung.Size = New System.Drawing.Size(32, 28)
        Me.lblRichtung.TabIndex = 62
        Me.lblRichtung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraGleichung
        '
        Me.fraGleichung.Controls.Add(Me.lblVersatzGl)
        Me.fraGleichung.Controls.Add(Me.lblInput)
        Me.fraGleichung.Controls.Add(Me.lblMultiplikatorGl)
        Me.fraGleichung.Controls.Add(Me.lblPlus)
        Me.fraGleichung.Controls.Add(Me.lblx)
        Me.fraGleichung.Controls.Add(Me.lblMultiplikatorWert)
        Me.fraGleichung.Controls.Add(Me.lblInputWert)
        Me.fraGleichung.Controls.Add(Me.lblVersatzWert)
        Me.fraGleichung.Controls.Add(Me.lblGleich)
        Me.fraGleichung.Controls.Add(Me.lblErgebnis)
        Me.fraGleichung.Controls.Add(Me.lblErgebnisWert)
        Me.fraGleichung.Location = New System.Drawing.Point(8, 95)
        Me.fraGleichung.Name = "fraGleichung"
        Me.fraGleichung.Size = New System.Drawing.Size(345, 60)
        Me.fraGleichung.TabIndex = 51
        Me.fraGleichung.TabStop = False
        Me.fraGleichung.Text = "Berechnung"
        '
        'lblVersatzGl
        '
        Me.lblVersatzGl.AutoSize = True
        Me.lblVersatzGl.Location = New System.Drawing.Point(262, 13)
        Me.lblVersatzGl.Name = "lblVersatzGl"
        Me.lblVersatzGl.Size = New System.Drawing.Size(45, 13)
        Me.lblVersatzGl.TabIndex = 79
        Me.lblVersatzGl.Text = "Versatz:"
        '
        'lblInput
        '
        Me.lblInput.AutoSize = True
        Me.lblInput.Location = New System.Drawing.Point(178, 13)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(34, 13)
        Me.lblInput.TabIndex = 78
        Me.lblInput.Text = "Input:"
        '
        'lblMultiplikatorGl
        '
        Me.lblMultiplikatorGl.AutoSize = True
        Me.lblMultiplikatorGl.Location = New System.Drawing.Point(94, 13)
        Me.lblMultiplikatorGl.Name = "lblMultiplikatorGl"
        Me.lblMultiplikatorGl.Size = New System.Drawing.Size(66, 13)
        Me.lblMultiplikatorGl.TabIndex = 77
        Me.lblMultiplikatorGl.Text = "Multiplikator:"
        '
        'lblPlus
        '
        Me.lblPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlus.Location = New System.Drawing.Point(250, 28)
        Me.lblPlus.Name = "lblPlus"
        Me.lblPlus.Size = New System.Drawing.Size(12, 20)
        Me.lblPlus.TabIndex = 76
        Me.lblPlus.Text = "+"
        Me.lblPlus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblx
        '
        Me.lblx.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblx.Location = New System.Drawing.Point(166, 28)
        Me.lblx.Name = "lblx"
        Me.lblx.Size = New System.Drawing.Size(12, 20)
        Me.lblx.TabIndex = 75
        Me.lblx.Text = "x"
        Me.lblx.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMultiplikatorWert
        '
        Me.lblMultiplikatorWert.BackColor = System.Drawing.SystemColors.Window
        Me.lblMultiplikatorWert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMultiplikatorWert.Location = New System.Drawing.Point(97, 28)
        Me.lblMultiplikatorWert.Name = "lblMultiplikatorWert"
        Me.lblMultiplikatorWert.Size = New System.Drawing.Size(64, 20)
        Me.lblMultiplikatorWert.TabIndex = 74
        Me.lblMultiplikatorWert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInputWert
        '
        Me.lblInputWert.BackColor = System.Drawing.SystemColors.Window
        Me.lblInputWert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInputWert.Location = New System.Drawing.Point(181, 28)
        Me.lblInputWert.Name = "lblInputWert"
        Me.lblInputWert.Size = New System.Drawing.Size(64, 20)
        Me.lblInputWert.TabIndex = 73
        Me.lblInputWert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersatzWert
        '
        Me.lblVersatzWert.BackColor = System.Drawing.SystemColors.Window
        Me.lblVersatzWert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVersatzWert.Location = New System.Drawing.Point(265, 28)
        Me.lblVersatzWert.Name = "lblVersatzWert"
        Me.lblVersatzWert.Size = New System.Drawing.Size(64, 20)
        Me.lblVersatzWert.TabIndex = 72
        Me.lblVersatzWert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGleich
        '
        Me.lblGleich.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGleich.Location = New System.Drawing.Point(82, 28)
        Me.lblGleich.Name = "lblGleich"
        Me.lblGleich.Size = New System.Drawing.Size(12, 20)
        Me.lblGleich.TabIndex = 71
        Me.lblGleich.Text = "="
        Me.lblGleich.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErgebnis
        '
        Me.lblErgebnis.AutoSize = True
        Me.lblErgebnis.Location = New System.Drawing.Point(10, 13)
        Me.lblErgebnis.Name = "lblErgebnis"
        Me.lblErgebnis.Size = New System.Drawing.Size(51, 13)
        Me.lblErgebnis.TabIndex = 70
        Me.lblErgebnis.Text = "Ergebnis:"
        '
        'lblErgebnisWert
        '
        Me.lblErgebnisWert.BackColor = System.Drawing.SystemColors.Window
        Me.lblErgebnisWert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblErgebnisWert.Location = New System.Drawing.Point(13, 28)
        Me.lblErgebnisWert.Name = "lblErgebnisWert"
        Me.lblErgebnisWert.Size = New System.Drawing.Size(64, 20)
        Me.lblErgebnisWert.TabIndex = 69
        Me.lblErgebnisWert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkEnable
        '
        Me.chkEnable.AutoSize = True
        Me.chkEnable.Location = New System.Drawing.Point(18, 73)
        Me.chkEnable.Name = "chkEnable"
        Me.chkEnable.Size = New System.Drawing.Size(130, 17)
        Me.chkEnable.TabIndex = 61
        Me.chkEnable.Text = "Prozessor Einschalten"
        Me.chkEnable.UseVisualStyleBackColor = True
        '
        'lblProzessor
        '
        Me.lblProzessor.Location = New System.Drawing.Point(184, 68)
        Me.lblProzessor.Name = "lblProzessor"
        Me.lblProzessor.Size = New System.Drawing.Size(32, 28)
        Me.lblProzessor.TabIndex = 63
        Me.lblProzessor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOutGleichIn
        '
        Me.lblOutGleichIn.AutoSize = True
        Me.lblOutGleichIn.Location = New System.Drawing.Point(260, 76)
        Me.lblOutGleichIn.Name = "lblOutGleichIn"
        Me.lblOutGleichIn.Size = New System.Drawing.Size(75, 13)
        Me.lblOutGleichIn.TabIndex = 64
        Me.lblOutGleichIn.Text = "Output = Input"
        '
        'fraAufsummierung
        '
        Me.fraAufsummierung.Controls.Add(Me.chkKanal6)
        Me.fraAufsummierung.Controls.Add(Me.chkKanal5)
        Me.fraAufsummierung.Controls.Add(Me.chkKanal4)
        Me.fraAufsummierung.Controls.Add(Me.chkKanal3)
        Me.fraAufsummierung.Controls.Add(Me.chkKanal2)
        Me.fraAufsummierung.Controls.Add(Me.chkKanal1)
        Me.fraAufsummierung.Controls.Add(Me.lblErgebnis1)
        Me.fraAufsummierung.Controls.Add(Me.Label4)
        Me.fraAufsummierung.Controls.Add(Me.lblErgebnisWert1)
        Me.fraAufsummierung.Controls.Add(Me.Label9)
        Me.fraAufsummierung.Controls.Add(Me.lblSumme)
        Me.fraAufsummierung.Controls.Add(Me.lblSummeWert)
        Me.fraAufsummierung.Location = New System.Drawing.Point(8, 161)
        Me.fraAufsummierung.Name = "fraAufsummierung"
        Me.fraAufsummierung.Size = New System.Drawing.Size(440, 60)
        Me.fraAufsummierung.TabIndex = 66
        Me.fraAufsummierung.TabStop = False
        Me.fraAufsummierung.Text = "Aufsummierung anderer Kanäle"
        '
        'chkKanal6
        '
        Me.chkKanal6.AutoSize = True
        Me.chkKanal6.Location = New System.Drawing.Point(370, 40)
        Me.chkKanal6.Name = "chkKanal6"
        Me.chkKanal6.Size = New System.Drawing.Size(62, 17)
        Me.chkKanal6.TabIndex = 85
        Me.chkKanal6.Text = "Kanal 6"
        Me.chkKanal6.UseVisualStyleBackColor = True
        '
        'chkKanal5
        '
        Me.chkKanal5.AutoSize = True
        Me.chkKanal5.Location = New System.Drawing.Point(288, 40)
        Me.chkKanal5.Name = "chkKanal5"
        Me.chkKanal5.Size = New System.Drawing.Size(62, 17)
        Me.chkKanal5.TabIndex = 84
        Me.chkKanal5.Text = "Kanal 5"
        Me.chkKanal5.UseVisualStyleBackColor = True
        '
        'chkKanal4
        '
        Me.chkKanal4.AutoSize = True
        Me.chkKanal4.Location = New System.Drawing.Point(206, 40)
        Me.chkKanal4.Name = "chkKanal4"
        Me.chkKanal4.Size = New System.Drawing.Size(62, 17)
        Me.chkKanal4.TabIndex = 83
        Me.chkKanal4.Text = "Kanal 4"
        Me.chkKanal4.UseVisualStyleBackColor = True
        '
        'chkKanal3
        '
        Me.chkKanal3.AutoSize = True
        Me.chkKanal3.Location = New System.Drawing.Point(370, 20)
        Me.chkKanal3.Name = "chkKanal3"
        Me.chkKanal3.Size = New System.Drawing.Size(62, 17)
        Me.chkKanal3.TabIndex = 82
        Me.chkKanal3.Text = "Kanal 3"
        Me.chkKanal3.UseVisualStyleBackColor = True
        '
        'chkKanal2
        '
        Me.chkKanal2.AutoSize = True
        Me.chkKanal2.Location = New System.Drawing.Point(288, 20)
        Me.chkKanal2.Name = "chkKanal2"
        Me.chkKanal2.Size = New System.Drawing.Size(62, 17)
        Me.chkKanal2.TabIndex = 81
        Me.chkKanal2.Text = "Kanal 2"
        Me.chkKanal2.UseVisualStyleBackColor = True
        '
        'chkKanal1
        '
        Me.chkKanal1.AutoSize = True
        Me.chkKanal1.Location = New System.Drawing.Point(206, 20)
        Me.chkKanal1.Name = "chkKanal1"
        Me.chkKanal1.Size = New System.Drawing.Size(62, 17)
        Me.chkKanal1.TabIndex = 80
        Me.chkKanal1.Text = "Kanal 1"
        Me.chkKanal1.UseVisualStyleBackColor = True
        '
        'lblErgebnis1
        '
        Me.lblErgebnis1.AutoSize = True
        Me.lblErgebnis1.Location = New System.Drawing.Point(94, 13)
        Me.lblErgebnis1.Name = "lblErgebnis1"
        Me.lblErgebnis1.Size = New System.Drawing.Size(51, 13)
        Me.lblErgebnis1.TabIndex = 77
        Me.lblErgebnis1.Text = "Ergebnis:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(177, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 20)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "+"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErgebnisWert1
        '
        Me.lblErgebnisWert1.BackColor = System.Drawing.SystemColors.Window
        Me.lblErgebnisWert1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblErgebnisWert1.Location = New System.Drawing.Point(97, 28)
        Me.lblErgebnisWert1.Name = "lblErgebnisWert1"
        Me.lblErgebnisWert1.Size = New System.Drawing.Size(64, 20)
        Me.lblErgebnisWert1.TabIndex = 74
        Me.lblErgebnisWert1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(82, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 20)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "="
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSumme
        '
        Me.lblSumme.AutoSize = True
        Me.lblSumme.Location = New System.Drawing.Point(10, 13)
        Me.lblSumme.Name = "lblSumme"
        Me.lblSumme.Size = New System.Drawing.Size(45, 13)
        Me.lblSumme.TabIndex = 70
        Me.lblSumme.Text = "Summe:"
        '
        'lblSummeWert
        '
        Me.lblSummeWert.BackColor = System.Drawing.SystemColors.Window
        Me.lblSummeWert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSummeWert.Location = New System.Drawing.Point(13, 28)
        Me.lblSummeWert.Name = "lblSummeWert"
        Me.lblSummeWert.Size = New System.Drawing.Size(64, 20)
        Me.lblSummeWert.TabIndex = 69
        Me.lblSummeWert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraWerkzeugkorrektur
        '
        Me.fraWerkzeugkorrektur.Controls.Add(Me.lblAktiveToolOffset)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.cmdRezise)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.lblOffset)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.txtOffset)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.lblSumme1)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.Label2)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.lblSummeWert1)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.Label5)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.lblOutput)
        Me.fraWerkzeugkorrektur.Controls.Add(Me.lblOutputWert)
        Me.fraWerkzeugkorrektur.Location = New System.Drawing.Point(8, 227)
        Me.fraWerkzeugkorrektur.Name = "fraWerkzeugkorrektur"
        Me.fraWerkzeugkorrektur.Size = New System.Drawing.Size(440, 60)
        Me.fraWerkzeugkorrektur.TabIndex = 86
        Me.fraWerkzeugkorrektur.TabStop = False
        Me.fraWerkzeugkorrektur.Text = "Werkzeug Korrektur (Offset)"
        '
        'lblAktiveToolOffset
        '
        Me.lblAktiveToolOffset.BackColor = System.Drawing.SystemColors.Window
        Me.lblAktiveToolOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAktiveToolOffset.Location = New System.Drawing.Point(202, 28)
        Me.lblAktiveToolOffset.Name = "lblAktiveToolOffset"
        Me.lblAktiveToolOffset.Size = New System.Drawing.Size(64, 20)
        Me.lblAktiveToolOffset.TabIndex = 81
        Me.lblAktiveToolOffset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdRezise
        '
        Me.cmdRezise.Location = New System.Drawing.Point(288, 27)
        Me.cmdRezise.Name = "cmdRezise"
        Me.cmdRezise.Size = New System.Drawing.Size(140, 22)
        Me.cmdRezise.TabIndex = 80
        Me.cmdRezise.Text = "Werkzeugtabelle"
        Me.cmdRezise.UseVisualStyleBackColor = True
        '
        'lblOffset
        '
        Me.lblOffset.AutoSize = True
        Me.lblOffset.Location = New System.Drawing.Point(199, 13)
        Me.lblOffset.Name = "lblOffset"
        Me.lblOffset.Size = New System.Drawing.Size(38, 13)
        Me.lblOffset.TabIndex = 79
        Me.lblOffset.Text = "Offset:"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(202, 28)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.ReadOnly = True
        Me.txtOffset.Size = New System.Drawing.Size(66, 20)
        Me.txtOffset.TabIndex = 78
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtOffset.Visible = False
        '
        'lblSumme1
        '
        Me.lblSumme1.AutoSize = True
        Me.lblSumme1.Location = New System.Drawing.Point(94, 13)
        Me.lblSumme1.Name = "lblSumme1"
        Me.lblSumme1.Size = New System.Drawing.Size(45, 13)
        Me.lblSumme1.TabIndex = 77
        Me.lblSumme1.Text = "Summe:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(177, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 20)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "+"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSummeWert1
        '
        Me.lblSummeWert1.BackColor = System.Drawing.SystemColors.Window
        Me.lblSummeWert1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSummeWert1.Location = New System.Drawing.Point(97, 28)
        Me.lblSummeWert1.Name = "lblSummeWert1"
        Me.lblSummeWert1.Size = New System.Drawing.Size(64, 20)
        Me.lblSummeWert1.TabIndex = 74
        Me.lblSummeWert1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(82, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 20)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "="
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Location = New System.Drawing.Point(10, 13)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(42, 13)
        Me.lblOutput.TabIndex = 70
        Me.lblOutput.Text = "Output:"
        '
        'lblOutputWert
        '
        Me.lblOutputWert.BackColor = System.Drawing.SystemColors.Window
        Me.lblOutputWert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOutputWert.Location = New System.Drawing.Point(13, 28)
        Me.lblOutputWert.Name = "lblOutputWert"
        Me.lblOutputWert.Size = New System.Drawing.Size(64, 20)
        Me.lblOutputWert.TabIndex = 69
        Me.lblOutputWert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraWerkzeugTabelle
        '
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen10)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen9)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen8)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen7)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug10)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug9)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug8)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug10)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug9)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug8)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug7)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug7)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug6)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen6)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug6)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen5)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen4)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen3)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen2)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug5)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug4)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug3)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug5)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug4)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug3)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug2)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug2)
        Me.fraWerkzeugTabelle.Controls.Add(Me.lblWerkzeug1)
        Me.fraWerkzeugTabelle.Controls.Add(Me.cmdEinsetzen1)
        Me.fraWerkzeugTabelle.Controls.Add(Me.txtWerkzeug1)
        Me.fraWerkzeugTabelle.Location = New System.Drawing.Point(8, 293)
        Me.fraWerkzeugTabelle.Name = "fraWerkzeugTabelle"
        Me.fraWerkzeugTabelle.Size = New System.Drawing.Size(440, 152)
        Me.fraWerkzeugTabelle.TabIndex = 87
        Me.fraWerkzeugTabelle.TabStop = False
        Me.fraWerkzeugTabelle.Text = "Werkzeugoffset Tabelle"
        Me.fraWerkzeugTabelle.Visible = False
        '
        'cmdEinsetzen10
        '
        Me.cmdEinsetzen10.Location = New System.Drawing.Point(370, 122)
        Me.cmdEinsetzen10.Name = "cmdEinsetzen10"
        Me.cmdEinsetzen10.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen10.TabIndex = 111
        Me.cmdEinsetzen10.Text = "Einsetzen"
        Me.cmdEinsetzen10.UseVisualStyleBackColor = True
        '
        'cmdEinsetzen9
        '
        Me.cmdEinsetzen9.Location = New System.Drawing.Point(370, 96)
        Me.cmdEinsetzen9.Name = "cmdEinsetzen9"
        Me.cmdEinsetzen9.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen9.TabIndex = 110
        Me.cmdEinsetzen9.Text = "Einsetzen"
        Me.cmdEinsetzen9.UseVisualStyleBackColor = True
        '
        'cmdEinsetzen8
        '
        Me.cmdEinsetzen8.Location = New System.Drawing.Point(370, 70)
        Me.cmdEinsetzen8.Name = "cmdEinsetzen8"
        Me.cmdEinsetzen8.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen8.TabIndex = 109
        Me.cmdEinsetzen8.Text = "Einsetzen"
        Me.cmdEinsetzen8.UseVisualStyleBackColor = True
        '
        'cmdEinsetzen7
        '
        Me.cmdEinsetzen7.Location = New System.Drawing.Point(370, 44)
        Me.cmdEinsetzen7.Name = "cmdEinsetzen7"
        Me.cmdEinsetzen7.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen7.TabIndex = 108
        Me.cmdEinsetzen7.Text = "Einsetzen"
        Me.cmdEinsetzen7.UseVisualStyleBackColor = True
        '
        'lblWerkzeug10
        '
        Me.lblWerkzeug10.AutoSize = True
        Me.lblWerkzeug10.Location = New System.Drawing.Point(227, 125)
        Me.lblWerkzeug10.Name = "lblWerkzeug10"
        Me.lblWerkzeug10.Size = New System.Drawing.Size(71, 13)
        Me.lblWerkzeug10.TabIndex = 107
        Me.lblWerkzeug10.Text = "Werkzeug 10"
        '
        'lblWerkzeug9
        '
        Me.lblWerkzeug9.AutoSize = True
        Me.lblWerkzeug9.Location = New System.Drawing.Point(227, 99)
        Me.lblWerkzeug9.Name = "lblWerkzeug9"
        Me.lblWerkzeug9.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug9.TabIndex = 106
        Me.lblWerkzeug9.Text = "Werkzeug 9"
        '
        'lblWerkzeug8
        '
        Me.lblWerkzeug8.AutoSize = True
        Me.lblWerkzeug8.Location = New System.Drawing.Point(227, 73)
        Me.lblWerkzeug8.Name = "lblWerkzeug8"
        Me.lblWerkzeug8.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug8.TabIndex = 105
        Me.lblWerkzeug8.Text = "Werkzeug 8"
        '
        'txtWerkzeug10
        '
        Me.txtWerkzeug10.Location = New System.Drawing.Point(298, 122)
        Me.txtWerkzeug10.Name = "txtWerkzeug10"
        Me.txtWerkzeug10.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug10.TabIndex = 104
        Me.txtWerkzeug10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWerkzeug9
        '
        Me.txtWerkzeug9.Location = New System.Drawing.Point(298, 96)
        Me.txtWerkzeug9.Name = "txtWerkzeug9"
        Me.txtWerkzeug9.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug9.TabIndex = 103
        Me.txtWerkzeug9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWerkzeug8
        '
        Me.txtWerkzeug8.Location = New System.Drawing.Point(298, 70)
        Me.txtWerkzeug8.Name = "txtWerkzeug8"
        Me.txtWerkzeug8.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug8.TabIndex = 102
        Me.txtWerkzeug8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWerkzeug7
        '
        Me.txtWerkzeug7.Location = New System.Drawing.Point(298, 44)
        Me.txtWerkzeug7.Name = "txtWerkzeug7"
        Me.txtWerkzeug7.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug7.TabIndex = 101
        Me.txtWerkzeug7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblWerkzeug7
        '
        Me.lblWerkzeug7.AutoSize = True
        Me.lblWerkzeug7.Location = New System.Drawing.Point(227, 47)
        Me.lblWerkzeug7.Name = "lblWerkzeug7"
        Me.lblWerkzeug7.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug7.TabIndex = 100
        Me.lblWerkzeug7.Text = "Werkzeug 7"
        '
        'lblWerkzeug6
        '
        Me.lblWerkzeug6.AutoSize = True
        Me.lblWerkzeug6.Location = New System.Drawing.Point(227, 21)
        Me.lblWerkzeug6.Name = "lblWerkzeug6"
        Me.lblWerkzeug6.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug6.TabIndex = 99
        Me.lblWerkzeug6.Text = "Werkzeug 6"
        '
        'cmdEinsetzen6
        '
        Me.cmdEinsetzen6.Location = New System.Drawing.Point(370, 18)
        Me.cmdEinsetzen6.Name = "cmdEinsetzen6"
        Me.cmdEinsetzen6.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen6.TabIndex = 98
        Me.cmdEinsetzen6.Text = "Einsetzen"
        Me.cmdEinsetzen6.UseVisualStyleBackColor = True
        '
        'txtWerkzeug6
        '
        Me.txtWerkzeug6.Location = New System.Drawing.Point(298, 18)
        Me.txtWerkzeug6.Name = "txtWerkzeug6"
        Me.txtWerkzeug6.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug6.TabIndex = 97
        Me.txtWerkzeug6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdEinsetzen5
        '
        Me.cmdEinsetzen5.Location = New System.Drawing.Point(153, 123)
        Me.cmdEinsetzen5.Name = "cmdEinsetzen5"
        Me.cmdEinsetzen5.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen5.TabIndex = 96
        Me.cmdEinsetzen5.Text = "Einsetzen"
        Me.cmdEinsetzen5.UseVisualStyleBackColor = True
        '
        'cmdEinsetzen4
        '
        Me.cmdEinsetzen4.Location = New System.Drawing.Point(153, 97)
        Me.cmdEinsetzen4.Name = "cmdEinsetzen4"
        Me.cmdEinsetzen4.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen4.TabIndex = 95
        Me.cmdEinsetzen4.Text = "Einsetzen"
        Me.cmdEinsetzen4.UseVisualStyleBackColor = True
        '
        'cmdEinsetzen3
        '
        Me.cmdEinsetzen3.Location = New System.Drawing.Point(153, 71)
        Me.cmdEinsetzen3.Name = "cmdEinsetzen3"
        Me.cmdEinsetzen3.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen3.TabIndex = 94
        Me.cmdEinsetzen3.Text = "Einsetzen"
        Me.cmdEinsetzen3.UseVisualStyleBackColor = True
        '
        'cmdEinsetzen2
        '
        Me.cmdEinsetzen2.Location = New System.Drawing.Point(153, 45)
        Me.cmdEinsetzen2.Name = "cmdEinsetzen2"
        Me.cmdEinsetzen2.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen2.TabIndex = 93
        Me.cmdEinsetzen2.Text = "Einsetzen"
        Me.cmdEinsetzen2.UseVisualStyleBackColor = True
        '
        'lblWerkzeug5
        '
        Me.lblWerkzeug5.AutoSize = True
        Me.lblWerkzeug5.Location = New System.Drawing.Point(10, 126)
        Me.lblWerkzeug5.Name = "lblWerkzeug5"
        Me.lblWerkzeug5.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug5.TabIndex = 92
        Me.lblWerkzeug5.Text = "Werkzeug 5"
        '
        'lblWerkzeug4
        '
        Me.lblWerkzeug4.AutoSize = True
        Me.lblWerkzeug4.Location = New System.Drawing.Point(10, 100)
        Me.lblWerkzeug4.Name = "lblWerkzeug4"
        Me.lblWerkzeug4.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug4.TabIndex = 91
        Me.lblWerkzeug4.Text = "Werkzeug 4"
        '
        'lblWerkzeug3
        '
        Me.lblWerkzeug3.AutoSize = True
        Me.lblWerkzeug3.Location = New System.Drawing.Point(10, 74)
        Me.lblWerkzeug3.Name = "lblWerkzeug3"
        Me.lblWerkzeug3.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug3.TabIndex = 90
        Me.lblWerkzeug3.Text = "Werkzeug 3"
        '
        'txtWerkzeug5
        '
        Me.txtWerkzeug5.Location = New System.Drawing.Point(81, 123)
        Me.txtWerkzeug5.Name = "txtWerkzeug5"
        Me.txtWerkzeug5.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug5.TabIndex = 89
        Me.txtWerkzeug5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWerkzeug4
        '
        Me.txtWerkzeug4.Location = New System.Drawing.Point(81, 97)
        Me.txtWerkzeug4.Name = "txtWerkzeug4"
        Me.txtWerkzeug4.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug4.TabIndex = 88
        Me.txtWerkzeug4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWerkzeug3
        '
        Me.txtWerkzeug3.Location = New System.Drawing.Point(81, 71)
        Me.txtWerkzeug3.Name = "txtWerkzeug3"
        Me.txtWerkzeug3.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug3.TabIndex = 87
        Me.txtWerkzeug3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWerkzeug2
        '
        Me.txtWerkzeug2.Location = New System.Drawing.Point(81, 45)
        Me.txtWerkzeug2.Name = "txtWerkzeug2"
        Me.txtWerkzeug2.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug2.TabIndex = 86
        Me.txtWerkzeug2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblWerkzeug2
        '
        Me.lblWerkzeug2.AutoSize = True
        Me.lblWerkzeug2.Location = New System.Drawing.Point(10, 48)
        Me.lblWerkzeug2.Name = "lblWerkzeug2"
        Me.lblWerkzeug2.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug2.TabIndex = 81
        Me.lblWerkzeug2.Text = "Werkzeug 2"
        '
        'lblWerkzeug1
        '
        Me.lblWerkzeug1.AutoSize = True
        Me.lblWerkzeug1.Location = New System.Drawing.Point(10, 22)
        Me.lblWerkzeug1.Name = "lblWerkzeug1"
        Me.lblWerkzeug1.Size = New System.Drawing.Size(65, 13)
        Me.lblWerkzeug1.TabIndex = 80
        Me.lblWerkzeug1.Text = "Werkzeug 1"
        '
        'cmdEinsetzen1
        '
        Me.cmdEinsetzen1.Location = New System.Drawing.Point(153, 19)
        Me.cmdEinsetzen1.Name = "cmdEinsetzen1"
        Me.cmdEinsetzen1.Size = New System.Drawing.Size(61, 20)
        Me.cmdEinsetzen1.TabIndex = 79
        Me.cmdEinsetzen1.Text = "Einsetzen"
        Me.cmdEinsetzen1.UseVisualStyleBackColor = True
        '
        'txtWerkzeug1
        '
        Me.txtWerkzeug1.Location = New System.Drawing.Point(81, 19)
        Me.txtWerkzeug1.Name = "txtWerkzeug1"
        Me.txtWerkzeug1.Size = New System.Drawing.Size(66, 20)
        Me.txtWerkzeug1.TabIndex = 78
        Me.txtWerkzeug1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tmrStart
        '
        Me.tmrStart.Enabled = True
        Me.tmrStart.Interval = 1500
        '
        'frmProzessor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 295)
        Me.Controls.Add(Me.fraWerkzeugTabelle)
        Me.Controls.Add(Me.fraWerkzeugkorrektur)
        Me.Controls.Add(Me.fraAufsummierung)
        Me.Controls.Add(Me.lblOutGleichIn)
        Me.Controls.Add(Me.lblProzessor)
        Me.Controls.Add(Me.chkEnable)
        Me.Controls.Add(Me.fraGleichung)
        Me.Controls.Add(Me.fraProzessor)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.fraKanalWahl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProzessor"
        Me.fraKanalWahl.ResumeLayout(False)
        Me.fraProzessor.ResumeLayout(False)
        Me.fraProzessor.PerformLayout()
        Me.fraGleichung.ResumeLayout(False)
        Me.fraGleichung.PerformLayout()
        Me.fraAufsummierung.ResumeLayout(False)
        Me.fraAufsummierung.PerformLayout()
        Me.fraWerkzeugkorrektur.ResumeLayout(False)
        Me.fraWerkzeugkorrektur.PerformLayout()
        Me.fraWerkzeugTabelle.ResumeLayout(False)
        Me.fraWerkzeugTabelle.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
