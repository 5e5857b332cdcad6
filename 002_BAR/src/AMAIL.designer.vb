<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AMAIL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AMAIL))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ABSENDER_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_AMAIL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_ADRESSE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MAIL_ANHANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MAIL_BETREFF = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MAIL_AN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_AMAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AMAIL.SuspendLayout()
        CType(Me.MAIL_ANHANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAIL_BETREFF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAIL_AN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'ABSENDER_TEXT
        '
        Me.ABSENDER_TEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ABSENDER_TEXT.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ABSENDER_TEXT.iBSAutoSelect = False
        Me.ABSENDER_TEXT.iBSFNr = 0
        Me.ABSENDER_TEXT.iBSMerkmal01 = Nothing
        Me.ABSENDER_TEXT.iBSMerkmal02 = Nothing
        Me.ABSENDER_TEXT.iBSPruefStatus = Nothing
        Me.ABSENDER_TEXT.iBSSMOD_ok = False
        Me.ABSENDER_TEXT.Location = New System.Drawing.Point(27, 116)
        Me.ABSENDER_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_TEXT.MaxLength = 32000
        Me.ABSENDER_TEXT.Multiline = True
        Me.ABSENDER_TEXT.Name = "ABSENDER_TEXT"
        Me.ABSENDER_TEXT.Size = New System.Drawing.Size(605, 476)
        Me.ABSENDER_TEXT.TabIndex = 17
        Me.tipFTaste.SetToolTip(Me.ABSENDER_TEXT, "Standardtext der AMAIL")
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 932)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_AMAIL)
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(667, 590)
        Me.Panel1.TabIndex = 263
        '
        'GB_AMAIL
        '
        Me.GB_AMAIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GB_AMAIL.Controls.Add(Me.B_ADRESSE)
        Me.GB_AMAIL.Controls.Add(Me.IBSLabel2)
        Me.GB_AMAIL.Controls.Add(Me.IBSLabel1)
        Me.GB_AMAIL.Controls.Add(Me.MAIL_ANHANG)
        Me.GB_AMAIL.Controls.Add(Me.MAIL_BETREFF)
        Me.GB_AMAIL.Controls.Add(Me.ABSENDER_TEXT)
        Me.GB_AMAIL.Controls.Add(Me.MAIL_AN)
        Me.GB_AMAIL.Controls.Add(Me.TL_Label)
        Me.GB_AMAIL.iBSHilfe_Einsprung = Nothing
        Me.GB_AMAIL.iBSMerkmal01 = Nothing
        Me.GB_AMAIL.iBSMerkmal02 = Nothing
        Me.GB_AMAIL.Location = New System.Drawing.Point(4, 18)
        Me.GB_AMAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_AMAIL.Name = "GB_AMAIL"
        Me.GB_AMAIL.Size = New System.Drawing.Size(649, 566)
        Me.GB_AMAIL.TabIndex = 1
        Me.GB_AMAIL.Text = "eMAIL Versand"
        '
        'B_ADRESSE
        '
        Me.B_ADRESSE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ADRESSE.Image = CType(resources.GetObject("B_ADRESSE.Image"), System.Drawing.Image)
        Me.B_ADRESSE.Location = New System.Drawing.Point(605, 23)
        Me.B_ADRESSE.Name = "B_ADRESSE"
        Me.B_ADRESSE.Size = New System.Drawing.Size(27, 25)
        Me.B_ADRESSE.TabIndex = 22
        UltraToolTipInfo1.ToolTipText = "Aufrufen der Adressverwaltung"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ADRESSE, UltraToolTipInfo1)
        Me.B_ADRESSE.UseVisualStyleBackColor = True
        '
        'IBSLabel2
        '
        Me.IBSLabel2.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(24, 73)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel2.TabIndex = 21
        Me.IBSLabel2.Text = "Anhang"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(24, 48)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel1.TabIndex = 20
        Me.IBSLabel1.Text = "Betreff"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MAIL_ANHANG
        '
        Me.MAIL_ANHANG.AutoSize = False
        Me.MAIL_ANHANG.iBSAutoSelect = True
        Me.MAIL_ANHANG.iBSFNr = 0
        Me.MAIL_ANHANG.iBSMerkmal01 = Nothing
        Me.MAIL_ANHANG.iBSMerkmal02 = Nothing
        Me.MAIL_ANHANG.iBSPruefStatus = Nothing
        Me.MAIL_ANHANG.iBSSMOD_ok = False
        Me.MAIL_ANHANG.Location = New System.Drawing.Point(150, 73)
        Me.MAIL_ANHANG.Margin = New System.Windows.Forms.Padding(4)
        Me.MAIL_ANHANG.MaxLength = 255
        Me.MAIL_ANHANG.Name = "MAIL_ANHANG"
        Me.MAIL_ANHANG.Size = New System.Drawing.Size(482, 25)
        Me.MAIL_ANHANG.TabIndex = 19
        '
        'MAIL_BETREFF
        '
        Me.MAIL_BETREFF.AutoSize = False
        Me.MAIL_BETREFF.iBSAutoSelect = True
        Me.MAIL_BETREFF.iBSFNr = 0
        Me.MAIL_BETREFF.iBSMerkmal01 = Nothing
        Me.MAIL_BETREFF.iBSMerkmal02 = Nothing
        Me.MAIL_BETREFF.iBSPruefStatus = Nothing
        Me.MAIL_BETREFF.iBSSMOD_ok = False
        Me.MAIL_BETREFF.Location = New System.Drawing.Point(150, 48)
        Me.MAIL_BETREFF.Margin = New System.Windows.Forms.Padding(4)
        Me.MAIL_BETREFF.MaxLength = 255
        Me.MAIL_BETREFF.Name = "MAIL_BETREFF"
        Me.MAIL_BETREFF.Size = New System.Drawing.Size(482, 25)
        Me.MAIL_BETREFF.TabIndex = 18
        '
        'MAIL_AN
        '
        Me.MAIL_AN.AutoSize = False
        Me.MAIL_AN.iBSAutoSelect = True
        Me.MAIL_AN.iBSFNr = 0
        Me.MAIL_AN.iBSMerkmal01 = Nothing
        Me.MAIL_AN.iBSMerkmal02 = Nothing
        Me.MAIL_AN.iBSPruefStatus = Nothing
        Me.MAIL_AN.iBSSMOD_ok = False
        Me.MAIL_AN.Location = New System.Drawing.Point(150, 23)
        Me.MAIL_AN.Margin = New System.Windows.Forms.Padding(4)
        Me.MAIL_AN.MaxLength = 255
        Me.MAIL_AN.Name = "MAIL_AN"
        Me.MAIL_AN.Size = New System.Drawing.Size(454, 25)
        Me.MAIL_AN.TabIndex = 1
        '
        'TL_Label
        '
        Me.TL_Label.ForeColor = System.Drawing.Color.Blue
        Me.TL_Label.iBSMerkmal01 = Nothing
        Me.TL_Label.iBSMerkmal02 = Nothing
        Me.TL_Label.Location = New System.Drawing.Point(24, 23)
        Me.TL_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_Label.Name = "TL_Label"
        Me.TL_Label.Size = New System.Drawing.Size(100, 25)
        Me.TL_Label.TabIndex = 1
        Me.TL_Label.Text = "Empfänger"
        Me.TL_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(336, 632)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(315, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(15, 632)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(312, 25)
        Me.F7.TabIndex = 304
        Me.F7.Text = "F7: Ende"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_HILFE, Me.tsb_NORM})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(667, 28)
        Me.MenuStrip1.TabIndex = 305
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator15, Me.tsm_ENDE, Me.ToolStripSeparator16})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellungen der Maske wieder herstellen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(146, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 21)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'AMAIL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(667, 697)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AMAIL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eMAIL - Versand"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_AMAIL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AMAIL.ResumeLayout(False)
        Me.GB_AMAIL.PerformLayout()
        CType(Me.MAIL_ANHANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAIL_BETREFF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAIL_AN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GB_AMAIL As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents MAIL_AN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TL_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents ABSENDER_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MAIL_ANHANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents MAIL_BETREFF As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ADRESSE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
End Class
