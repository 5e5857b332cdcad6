<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EMAIL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Benutzername und Paßwort wird verlangt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EMAIL))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ABSENDER_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_EMAIL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ABSENDER_TELEFON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ABSENDER_PASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ABSENDER_BENUTZER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_AUTH = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ABSENDER_PORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ABSENDER_SMTP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ABSENDER_ADRESSE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ABSENDER_NAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss_PRSUCH = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ABSENDER_TELEFAX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_EMAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EMAIL.SuspendLayout()
        CType(Me.ABSENDER_TELEFON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_PASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_BENUTZER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_PORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_SMTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_ADRESSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ABSENDER_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ABSENDER_TELEFAX, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ABSENDER_TEXT.Location = New System.Drawing.Point(27, 310)
        Me.ABSENDER_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_TEXT.MaxLength = 32000
        Me.ABSENDER_TEXT.Multiline = True
        Me.ABSENDER_TEXT.Name = "ABSENDER_TEXT"
        Me.ABSENDER_TEXT.Size = New System.Drawing.Size(621, 250)
        Me.ABSENDER_TEXT.TabIndex = 17
        Me.tipFTaste.SetToolTip(Me.ABSENDER_TEXT, "Standardtext der eMail")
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
        Me.Panel1.Controls.Add(Me.GB_EMAIL)
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(667, 595)
        Me.Panel1.TabIndex = 263
        '
        'GB_EMAIL
        '
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel8)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_TELEFAX)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel7)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_TELEFON)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_TEXT)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_PASSWORT)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel6)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_BENUTZER)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel5)
        Me.GB_EMAIL.Controls.Add(Me.CB_AUTH)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_PORT)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel4)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_SMTP)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel3)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel2)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_ADRESSE)
        Me.GB_EMAIL.Controls.Add(Me.IBSLabel1)
        Me.GB_EMAIL.Controls.Add(Me.ABSENDER_NAME)
        Me.GB_EMAIL.Controls.Add(Me.TL_Label)
        Me.GB_EMAIL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_EMAIL.iBSHilfe_Einsprung = Nothing
        Me.GB_EMAIL.iBSMerkmal01 = Nothing
        Me.GB_EMAIL.iBSMerkmal02 = Nothing
        Me.GB_EMAIL.Location = New System.Drawing.Point(0, 0)
        Me.GB_EMAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EMAIL.Name = "GB_EMAIL"
        Me.GB_EMAIL.Size = New System.Drawing.Size(665, 593)
        Me.GB_EMAIL.TabIndex = 1
        Me.GB_EMAIL.Text = "eMail Versand"
        '
        'IBSLabel7
        '
        Me.IBSLabel7.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(129, 73)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel7.TabIndex = 19
        Me.IBSLabel7.Text = "Telefon"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ABSENDER_TELEFON
        '
        Me.ABSENDER_TELEFON.AutoSize = False
        Me.ABSENDER_TELEFON.iBSAutoSelect = True
        Me.ABSENDER_TELEFON.iBSFNr = 0
        Me.ABSENDER_TELEFON.iBSMerkmal01 = Nothing
        Me.ABSENDER_TELEFON.iBSMerkmal02 = Nothing
        Me.ABSENDER_TELEFON.iBSPruefStatus = Nothing
        Me.ABSENDER_TELEFON.iBSSMOD_ok = False
        Me.ABSENDER_TELEFON.Location = New System.Drawing.Point(232, 73)
        Me.ABSENDER_TELEFON.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_TELEFON.MaxLength = 255
        Me.ABSENDER_TELEFON.Name = "ABSENDER_TELEFON"
        Me.ABSENDER_TELEFON.Size = New System.Drawing.Size(400, 25)
        Me.ABSENDER_TELEFON.TabIndex = 18
        '
        'ABSENDER_PASSWORT
        '
        Me.ABSENDER_PASSWORT.AutoSize = False
        Me.ABSENDER_PASSWORT.iBSAutoSelect = True
        Me.ABSENDER_PASSWORT.iBSFNr = 0
        Me.ABSENDER_PASSWORT.iBSMerkmal01 = Nothing
        Me.ABSENDER_PASSWORT.iBSMerkmal02 = Nothing
        Me.ABSENDER_PASSWORT.iBSPruefStatus = Nothing
        Me.ABSENDER_PASSWORT.iBSSMOD_ok = False
        Me.ABSENDER_PASSWORT.Location = New System.Drawing.Point(232, 270)
        Me.ABSENDER_PASSWORT.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_PASSWORT.MaxLength = 40
        Me.ABSENDER_PASSWORT.Name = "ABSENDER_PASSWORT"
        Me.ABSENDER_PASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ABSENDER_PASSWORT.Size = New System.Drawing.Size(200, 25)
        Me.ABSENDER_PASSWORT.TabIndex = 16
        '
        'IBSLabel6
        '
        Me.IBSLabel6.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(129, 270)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel6.TabIndex = 15
        Me.IBSLabel6.Text = "Paßwort: "
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ABSENDER_BENUTZER
        '
        Me.ABSENDER_BENUTZER.AutoSize = False
        Me.ABSENDER_BENUTZER.iBSAutoSelect = True
        Me.ABSENDER_BENUTZER.iBSFNr = 0
        Me.ABSENDER_BENUTZER.iBSMerkmal01 = Nothing
        Me.ABSENDER_BENUTZER.iBSMerkmal02 = Nothing
        Me.ABSENDER_BENUTZER.iBSPruefStatus = Nothing
        Me.ABSENDER_BENUTZER.iBSSMOD_ok = False
        Me.ABSENDER_BENUTZER.Location = New System.Drawing.Point(232, 245)
        Me.ABSENDER_BENUTZER.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_BENUTZER.MaxLength = 40
        Me.ABSENDER_BENUTZER.Name = "ABSENDER_BENUTZER"
        Me.ABSENDER_BENUTZER.Size = New System.Drawing.Size(200, 25)
        Me.ABSENDER_BENUTZER.TabIndex = 14
        '
        'IBSLabel5
        '
        Me.IBSLabel5.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(129, 245)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel5.TabIndex = 13
        Me.IBSLabel5.Text = "Benutzer: "
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_AUTH
        '
        Me.CB_AUTH.iBSMerkmal01 = Nothing
        Me.CB_AUTH.iBSMerkmal02 = Nothing
        Me.CB_AUTH.Location = New System.Drawing.Point(27, 216)
        Me.CB_AUTH.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AUTH.Name = "CB_AUTH"
        Me.CB_AUTH.Size = New System.Drawing.Size(605, 25)
        Me.CB_AUTH.TabIndex = 12
        Me.CB_AUTH.Text = "Der Postausgangsserver [SMTP] verlangt Authentifizierung"
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Benutzername und Paßwort wird verlangt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AUTH, UltraToolTipInfo2)
        Me.CB_AUTH.UseVisualStyleBackColor = True
        '
        'ABSENDER_PORT
        '
        Me.ABSENDER_PORT.AutoSize = False
        Me.ABSENDER_PORT.iBSAutoSelect = True
        Me.ABSENDER_PORT.iBSFNr = 0
        Me.ABSENDER_PORT.iBSMerkmal01 = Nothing
        Me.ABSENDER_PORT.iBSMerkmal02 = Nothing
        Me.ABSENDER_PORT.iBSPruefStatus = Nothing
        Me.ABSENDER_PORT.iBSSMOD_ok = False
        Me.ABSENDER_PORT.Location = New System.Drawing.Point(232, 176)
        Me.ABSENDER_PORT.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_PORT.MaxLength = 4
        Me.ABSENDER_PORT.Name = "ABSENDER_PORT"
        Me.ABSENDER_PORT.Size = New System.Drawing.Size(50, 25)
        Me.ABSENDER_PORT.TabIndex = 8
        '
        'IBSLabel4
        '
        Me.IBSLabel4.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(24, 176)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(205, 25)
        Me.IBSLabel4.TabIndex = 7
        Me.IBSLabel4.Text = "Port [SMTP]:"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ABSENDER_SMTP
        '
        Me.ABSENDER_SMTP.AutoSize = False
        Me.ABSENDER_SMTP.iBSAutoSelect = True
        Me.ABSENDER_SMTP.iBSFNr = 0
        Me.ABSENDER_SMTP.iBSMerkmal01 = Nothing
        Me.ABSENDER_SMTP.iBSMerkmal02 = Nothing
        Me.ABSENDER_SMTP.iBSPruefStatus = Nothing
        Me.ABSENDER_SMTP.iBSSMOD_ok = False
        Me.ABSENDER_SMTP.Location = New System.Drawing.Point(232, 151)
        Me.ABSENDER_SMTP.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_SMTP.MaxLength = 255
        Me.ABSENDER_SMTP.Name = "ABSENDER_SMTP"
        Me.ABSENDER_SMTP.Size = New System.Drawing.Size(400, 25)
        Me.ABSENDER_SMTP.TabIndex = 6
        '
        'IBSLabel3
        '
        Me.IBSLabel3.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(24, 151)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(205, 25)
        Me.IBSLabel3.TabIndex = 5
        Me.IBSLabel3.Text = "Postausgangsserver    [SMTP]:"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(129, 48)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel2.TabIndex = 4
        Me.IBSLabel2.Text = "eMail"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ABSENDER_ADRESSE
        '
        Me.ABSENDER_ADRESSE.AutoSize = False
        Me.ABSENDER_ADRESSE.iBSAutoSelect = True
        Me.ABSENDER_ADRESSE.iBSFNr = 0
        Me.ABSENDER_ADRESSE.iBSMerkmal01 = Nothing
        Me.ABSENDER_ADRESSE.iBSMerkmal02 = Nothing
        Me.ABSENDER_ADRESSE.iBSPruefStatus = Nothing
        Me.ABSENDER_ADRESSE.iBSSMOD_ok = False
        Me.ABSENDER_ADRESSE.Location = New System.Drawing.Point(232, 48)
        Me.ABSENDER_ADRESSE.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_ADRESSE.MaxLength = 255
        Me.ABSENDER_ADRESSE.Name = "ABSENDER_ADRESSE"
        Me.ABSENDER_ADRESSE.Size = New System.Drawing.Size(400, 25)
        Me.ABSENDER_ADRESSE.TabIndex = 3
        '
        'IBSLabel1
        '
        Me.IBSLabel1.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(129, 23)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel1.TabIndex = 2
        Me.IBSLabel1.Text = "Name"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ABSENDER_NAME
        '
        Me.ABSENDER_NAME.AutoSize = False
        Me.ABSENDER_NAME.iBSAutoSelect = True
        Me.ABSENDER_NAME.iBSFNr = 0
        Me.ABSENDER_NAME.iBSMerkmal01 = Nothing
        Me.ABSENDER_NAME.iBSMerkmal02 = Nothing
        Me.ABSENDER_NAME.iBSPruefStatus = Nothing
        Me.ABSENDER_NAME.iBSSMOD_ok = False
        Me.ABSENDER_NAME.Location = New System.Drawing.Point(232, 23)
        Me.ABSENDER_NAME.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_NAME.MaxLength = 40
        Me.ABSENDER_NAME.Name = "ABSENDER_NAME"
        Me.ABSENDER_NAME.Size = New System.Drawing.Size(400, 25)
        Me.ABSENDER_NAME.TabIndex = 1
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
        Me.TL_Label.Text = "Absender:"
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
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(15, 632)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(312, 25)
        Me.F7.TabIndex = 375
        Me.F7.Text = "F7: Ende"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsb_NORM})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(667, 28)
        Me.mnuPGM.TabIndex = 376
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tss_PRSUCH, Me.tsm_NORM, Me.ToolStripSeparator7, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'tss_PRSUCH
        '
        Me.tss_PRSUCH.Name = "tss_PRSUCH"
        Me.tss_PRSUCH.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(236, 6)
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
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
        'IBSLabel8
        '
        Me.IBSLabel8.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(129, 98)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel8.TabIndex = 21
        Me.IBSLabel8.Text = "Telefax"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ABSENDER_TELEFAX
        '
        Me.ABSENDER_TELEFAX.AutoSize = False
        Me.ABSENDER_TELEFAX.iBSAutoSelect = True
        Me.ABSENDER_TELEFAX.iBSFNr = 0
        Me.ABSENDER_TELEFAX.iBSMerkmal01 = Nothing
        Me.ABSENDER_TELEFAX.iBSMerkmal02 = Nothing
        Me.ABSENDER_TELEFAX.iBSPruefStatus = Nothing
        Me.ABSENDER_TELEFAX.iBSSMOD_ok = False
        Me.ABSENDER_TELEFAX.Location = New System.Drawing.Point(232, 98)
        Me.ABSENDER_TELEFAX.Margin = New System.Windows.Forms.Padding(4)
        Me.ABSENDER_TELEFAX.MaxLength = 255
        Me.ABSENDER_TELEFAX.Name = "ABSENDER_TELEFAX"
        Me.ABSENDER_TELEFAX.Size = New System.Drawing.Size(400, 25)
        Me.ABSENDER_TELEFAX.TabIndex = 20
        '
        'EMAIL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(667, 697)
        Me.Controls.Add(Me.mnuPGM)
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
        Me.Name = "EMAIL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EMAIL - Einstellungen"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_EMAIL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EMAIL.ResumeLayout(False)
        Me.GB_EMAIL.PerformLayout()
        CType(Me.ABSENDER_TELEFON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_PASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_BENUTZER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_PORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_SMTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_ADRESSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ABSENDER_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ABSENDER_TELEFAX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GB_EMAIL As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ABSENDER_NAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TL_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_ADRESSE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_SMTP As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_PORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_PASSWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_BENUTZER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_AUTH As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ABSENDER_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss_PRSUCH As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_TELEFON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ABSENDER_TELEFAX As CYLARIA.ENTW.iBS.iBSuTextEditor

End Class
