<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class jalrinex_info
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(jalrinex_info))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lb_firma = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.BT_INFO = New System.Windows.Forms.Button
        Me.tb_projekt_nummer = New System.Windows.Forms.TextBox
        Me.tb_firma = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tb_bank = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.tb_steuer_nr = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.tb_email = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tb_kontakt = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tb_fax = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tb_telefon = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tb_land = New System.Windows.Forms.TextBox
        Me.tb_ort = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tb_plz = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tb_strasse = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tb_name4 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tb_name3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tb_name2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tb_name1 = New System.Windows.Forms.TextBox
        Me.lb_name1 = New System.Windows.Forms.Label
        Me.tb_vortext = New System.Windows.Forms.TextBox
        Me.tb_programmsystem = New System.Windows.Forms.TextBox
        Me.tb_proj_bez = New System.Windows.Forms.TextBox
        Me.cb_ep_anteile = New System.Windows.Forms.ComboBox
        Me.lb_ep_anteile = New System.Windows.Forms.Label
        Me.bt_ende = New System.Windows.Forms.Button
        Me.bt_zurück = New System.Windows.Forms.Button
        Me.tb_pfad = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.tb_Vergabenummer = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.anz_positionen = New System.Windows.Forms.TextBox
        Me.anz_stufen = New System.Windows.Forms.TextBox
        Me.anz_langtexte = New System.Windows.Forms.TextBox
        Me.T_LAENGE_LTX = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.tb_zip = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(128, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Projekt :"
        Me.ToolTip1.SetToolTip(Me.Label1, "In dieses Projekt werden die Daten(Projekt, Stufen und Positionen eingelesen.")
        '
        'lb_firma
        '
        Me.lb_firma.AutoSize = True
        Me.lb_firma.Location = New System.Drawing.Point(11, 17)
        Me.lb_firma.Name = "lb_firma"
        Me.lb_firma.Size = New System.Drawing.Size(47, 13)
        Me.lb_firma.TabIndex = 4
        Me.lb_firma.Text = "Firma    :"
        Me.ToolTip1.SetToolTip(Me.lb_firma, "In diese Firma  werden die Daten(Projekt, Stufen und Positionen eingelesen.")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(164, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "erstellt mit dem Programmsystem :"
        Me.ToolTip1.SetToolTip(Me.Label14, "Mit diesem Programmsystem ist die GAEB2000 XML Datei erstellt worden.")
        '
        'BT_INFO
        '
        Me.BT_INFO.Image = CType(resources.GetObject("BT_INFO.Image"), System.Drawing.Image)
        Me.BT_INFO.Location = New System.Drawing.Point(17, 527)
        Me.BT_INFO.Name = "BT_INFO"
        Me.BT_INFO.Size = New System.Drawing.Size(71, 51)
        Me.BT_INFO.TabIndex = 91
        Me.BT_INFO.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.BT_INFO, "Releasinformationen anzeigen.")
        '
        'tb_projekt_nummer
        '
        Me.tb_projekt_nummer.Location = New System.Drawing.Point(180, 14)
        Me.tb_projekt_nummer.Name = "tb_projekt_nummer"
        Me.tb_projekt_nummer.Size = New System.Drawing.Size(90, 20)
        Me.tb_projekt_nummer.TabIndex = 3
        '
        'tb_firma
        '
        Me.tb_firma.Location = New System.Drawing.Point(88, 14)
        Me.tb_firma.Name = "tb_firma"
        Me.tb_firma.Size = New System.Drawing.Size(31, 20)
        Me.tb_firma.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tb_bank)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.tb_steuer_nr)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.tb_email)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.tb_kontakt)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.tb_fax)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.tb_telefon)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.tb_land)
        Me.GroupBox1.Controls.Add(Me.tb_ort)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.tb_plz)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.tb_strasse)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.tb_name4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tb_name3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tb_name2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.tb_name1)
        Me.GroupBox1.Controls.Add(Me.lb_name1)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(506, 283)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adresse des Bauherren"
        '
        'tb_bank
        '
        Me.tb_bank.Location = New System.Drawing.Point(71, 252)
        Me.tb_bank.Name = "tb_bank"
        Me.tb_bank.Size = New System.Drawing.Size(429, 20)
        Me.tb_bank.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 259)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "Bank  :"
        '
        'tb_steuer_nr
        '
        Me.tb_steuer_nr.Location = New System.Drawing.Point(71, 226)
        Me.tb_steuer_nr.Name = "tb_steuer_nr"
        Me.tb_steuer_nr.Size = New System.Drawing.Size(429, 20)
        Me.tb_steuer_nr.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 233)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Steuer-Nr  :"
        '
        'tb_email
        '
        Me.tb_email.Location = New System.Drawing.Point(71, 200)
        Me.tb_email.Name = "tb_email"
        Me.tb_email.Size = New System.Drawing.Size(429, 20)
        Me.tb_email.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 207)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "E-Mail  :"
        '
        'tb_kontakt
        '
        Me.tb_kontakt.Location = New System.Drawing.Point(71, 174)
        Me.tb_kontakt.Name = "tb_kontakt"
        Me.tb_kontakt.Size = New System.Drawing.Size(140, 20)
        Me.tb_kontakt.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 181)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Kontakt  :"
        '
        'tb_fax
        '
        Me.tb_fax.Location = New System.Drawing.Point(401, 174)
        Me.tb_fax.Name = "tb_fax"
        Me.tb_fax.Size = New System.Drawing.Size(99, 20)
        Me.tb_fax.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(358, 177)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Fax  :"
        '
        'tb_telefon
        '
        Me.tb_telefon.Location = New System.Drawing.Point(259, 174)
        Me.tb_telefon.Name = "tb_telefon"
        Me.tb_telefon.Size = New System.Drawing.Size(93, 20)
        Me.tb_telefon.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(219, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Tel.  :"
        '
        'tb_land
        '
        Me.tb_land.Location = New System.Drawing.Point(71, 149)
        Me.tb_land.Name = "tb_land"
        Me.tb_land.Size = New System.Drawing.Size(43, 20)
        Me.tb_land.TabIndex = 5
        '
        'tb_ort
        '
        Me.tb_ort.Location = New System.Drawing.Point(217, 149)
        Me.tb_ort.Name = "tb_ort"
        Me.tb_ort.Size = New System.Drawing.Size(283, 20)
        Me.tb_ort.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(178, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "O r t :"
        '
        'tb_plz
        '
        Me.tb_plz.Location = New System.Drawing.Point(114, 149)
        Me.tb_plz.Name = "tb_plz"
        Me.tb_plz.Size = New System.Drawing.Size(62, 20)
        Me.tb_plz.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Land/Plz  :"
        '
        'tb_strasse
        '
        Me.tb_strasse.Location = New System.Drawing.Point(71, 123)
        Me.tb_strasse.Name = "tb_strasse"
        Me.tb_strasse.Size = New System.Drawing.Size(429, 20)
        Me.tb_strasse.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Straße  :"
        '
        'tb_name4
        '
        Me.tb_name4.Location = New System.Drawing.Point(71, 97)
        Me.tb_name4.Name = "tb_name4"
        Me.tb_name4.Size = New System.Drawing.Size(429, 20)
        Me.tb_name4.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Name 4 :"
        '
        'tb_name3
        '
        Me.tb_name3.Location = New System.Drawing.Point(71, 71)
        Me.tb_name3.Name = "tb_name3"
        Me.tb_name3.Size = New System.Drawing.Size(429, 20)
        Me.tb_name3.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Name 3 :"
        '
        'tb_name2
        '
        Me.tb_name2.Location = New System.Drawing.Point(71, 45)
        Me.tb_name2.Name = "tb_name2"
        Me.tb_name2.Size = New System.Drawing.Size(429, 20)
        Me.tb_name2.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Name 2 :"
        '
        'tb_name1
        '
        Me.tb_name1.Location = New System.Drawing.Point(71, 19)
        Me.tb_name1.Name = "tb_name1"
        Me.tb_name1.Size = New System.Drawing.Size(429, 20)
        Me.tb_name1.TabIndex = 0
        '
        'lb_name1
        '
        Me.lb_name1.AutoSize = True
        Me.lb_name1.Location = New System.Drawing.Point(6, 26)
        Me.lb_name1.Name = "lb_name1"
        Me.lb_name1.Size = New System.Drawing.Size(50, 13)
        Me.lb_name1.TabIndex = 4
        Me.lb_name1.Text = "Name 1 :"
        '
        'tb_vortext
        '
        Me.tb_vortext.Location = New System.Drawing.Point(88, 369)
        Me.tb_vortext.Multiline = True
        Me.tb_vortext.Name = "tb_vortext"
        Me.tb_vortext.Size = New System.Drawing.Size(429, 40)
        Me.tb_vortext.TabIndex = 6
        '
        'tb_programmsystem
        '
        Me.tb_programmsystem.Location = New System.Drawing.Point(180, 40)
        Me.tb_programmsystem.Name = "tb_programmsystem"
        Me.tb_programmsystem.Size = New System.Drawing.Size(337, 20)
        Me.tb_programmsystem.TabIndex = 5
        '
        'tb_proj_bez
        '
        Me.tb_proj_bez.Location = New System.Drawing.Point(286, 14)
        Me.tb_proj_bez.Name = "tb_proj_bez"
        Me.tb_proj_bez.Size = New System.Drawing.Size(230, 20)
        Me.tb_proj_bez.TabIndex = 4
        '
        'cb_ep_anteile
        '
        Me.cb_ep_anteile.FormattingEnabled = True
        Me.cb_ep_anteile.Location = New System.Drawing.Point(394, 414)
        Me.cb_ep_anteile.Name = "cb_ep_anteile"
        Me.cb_ep_anteile.Size = New System.Drawing.Size(123, 21)
        Me.cb_ep_anteile.TabIndex = 8
        Me.cb_ep_anteile.Visible = False
        '
        'lb_ep_anteile
        '
        Me.lb_ep_anteile.AutoSize = True
        Me.lb_ep_anteile.Location = New System.Drawing.Point(319, 417)
        Me.lb_ep_anteile.Name = "lb_ep_anteile"
        Me.lb_ep_anteile.Size = New System.Drawing.Size(59, 13)
        Me.lb_ep_anteile.TabIndex = 74
        Me.lb_ep_anteile.Text = "EP-Anteile:"
        Me.lb_ep_anteile.Visible = False
        '
        'bt_ende
        '
        Me.bt_ende.Image = CType(resources.GetObject("bt_ende.Image"), System.Drawing.Image)
        Me.bt_ende.Location = New System.Drawing.Point(442, 527)
        Me.bt_ende.Name = "bt_ende"
        Me.bt_ende.Size = New System.Drawing.Size(71, 51)
        Me.bt_ende.TabIndex = 1
        Me.bt_ende.Text = "Ende"
        Me.bt_ende.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'bt_zurück
        '
        Me.bt_zurück.Image = CType(resources.GetObject("bt_zurück.Image"), System.Drawing.Image)
        Me.bt_zurück.Location = New System.Drawing.Point(359, 527)
        Me.bt_zurück.Name = "bt_zurück"
        Me.bt_zurück.Size = New System.Drawing.Size(71, 51)
        Me.bt_zurück.TabIndex = 0
        Me.bt_zurück.Text = "Zurück"
        Me.bt_zurück.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tb_pfad
        '
        Me.tb_pfad.Enabled = False
        Me.tb_pfad.Location = New System.Drawing.Point(88, 456)
        Me.tb_pfad.Name = "tb_pfad"
        Me.tb_pfad.ReadOnly = True
        Me.tb_pfad.Size = New System.Drawing.Size(342, 20)
        Me.tb_pfad.TabIndex = 9
        Me.tb_pfad.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(22, 440)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(73, 13)
        Me.Label15.TabIndex = 79
        Me.Label15.Text = "Pfadname der"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(22, 417)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = "Vergabenr:"
        '
        'tb_Vergabenummer
        '
        Me.tb_Vergabenummer.Location = New System.Drawing.Point(88, 414)
        Me.tb_Vergabenummer.Name = "tb_Vergabenummer"
        Me.tb_Vergabenummer.Size = New System.Drawing.Size(123, 20)
        Me.tb_Vergabenummer.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(22, 459)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 13)
        Me.Label17.TabIndex = 82
        Me.Label17.Text = "Importdatei :"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(22, 484)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(42, 13)
        Me.Label18.TabIndex = 83
        Me.Label18.Text = "Anzahl "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(22, 497)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 13)
        Me.Label19.TabIndex = 84
        Me.Label19.Text = "- Positionen : "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(158, 497)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 13)
        Me.Label20.TabIndex = 85
        Me.Label20.Text = "- Stufen : "
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(290, 497)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(162, 13)
        Me.Label21.TabIndex = 86
        Me.Label21.Text = "- Langtexte >               Zeichen : "
        '
        'anz_positionen
        '
        Me.anz_positionen.Enabled = False
        Me.anz_positionen.Location = New System.Drawing.Point(88, 497)
        Me.anz_positionen.Name = "anz_positionen"
        Me.anz_positionen.ReadOnly = True
        Me.anz_positionen.Size = New System.Drawing.Size(60, 20)
        Me.anz_positionen.TabIndex = 10
        '
        'anz_stufen
        '
        Me.anz_stufen.Enabled = False
        Me.anz_stufen.Location = New System.Drawing.Point(217, 497)
        Me.anz_stufen.Name = "anz_stufen"
        Me.anz_stufen.ReadOnly = True
        Me.anz_stufen.Size = New System.Drawing.Size(61, 20)
        Me.anz_stufen.TabIndex = 11
        '
        'anz_langtexte
        '
        Me.anz_langtexte.Enabled = False
        Me.anz_langtexte.Location = New System.Drawing.Point(453, 497)
        Me.anz_langtexte.Name = "anz_langtexte"
        Me.anz_langtexte.ReadOnly = True
        Me.anz_langtexte.Size = New System.Drawing.Size(60, 20)
        Me.anz_langtexte.TabIndex = 12
        '
        'T_LAENGE_LTX
        '
        Me.T_LAENGE_LTX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.T_LAENGE_LTX.Enabled = False
        Me.T_LAENGE_LTX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_LAENGE_LTX.Location = New System.Drawing.Point(359, 497)
        Me.T_LAENGE_LTX.Name = "T_LAENGE_LTX"
        Me.T_LAENGE_LTX.ReadOnly = True
        Me.T_LAENGE_LTX.Size = New System.Drawing.Size(38, 13)
        Me.T_LAENGE_LTX.TabIndex = 90
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(436, 463)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 13)
        Me.Label22.TabIndex = 92
        Me.Label22.Text = "- zip : "
        '
        'tb_zip
        '
        Me.tb_zip.Enabled = False
        Me.tb_zip.Location = New System.Drawing.Point(477, 459)
        Me.tb_zip.Name = "tb_zip"
        Me.tb_zip.ReadOnly = True
        Me.tb_zip.Size = New System.Drawing.Size(36, 20)
        Me.tb_zip.TabIndex = 93
        '
        'jalrinex_info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 594)
        Me.Controls.Add(Me.tb_zip)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.BT_INFO)
        Me.Controls.Add(Me.T_LAENGE_LTX)
        Me.Controls.Add(Me.anz_langtexte)
        Me.Controls.Add(Me.anz_stufen)
        Me.Controls.Add(Me.anz_positionen)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.tb_Vergabenummer)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.tb_pfad)
        Me.Controls.Add(Me.bt_zurück)
        Me.Controls.Add(Me.bt_ende)
        Me.Controls.Add(Me.cb_ep_anteile)
        Me.Controls.Add(Me.lb_ep_anteile)
        Me.Controls.Add(Me.tb_proj_bez)
        Me.Controls.Add(Me.tb_programmsystem)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.tb_vortext)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tb_firma)
        Me.Controls.Add(Me.lb_firma)
        Me.Controls.Add(Me.tb_projekt_nummer)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "jalrinex_info"
        Me.Text = "jalrinex_info"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_projekt_nummer As System.Windows.Forms.TextBox
    Friend WithEvents tb_firma As System.Windows.Forms.TextBox
    Friend WithEvents lb_firma As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tb_ort As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tb_plz As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tb_strasse As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_name4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_name3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tb_name2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tb_name1 As System.Windows.Forms.TextBox
    Friend WithEvents lb_name1 As System.Windows.Forms.Label
    Friend WithEvents tb_land As System.Windows.Forms.TextBox
    Friend WithEvents tb_fax As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tb_telefon As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tb_kontakt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tb_steuer_nr As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tb_email As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tb_bank As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tb_vortext As System.Windows.Forms.TextBox
    Friend WithEvents tb_programmsystem As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tb_proj_bez As System.Windows.Forms.TextBox
    Friend WithEvents cb_ep_anteile As System.Windows.Forms.ComboBox
    Friend WithEvents lb_ep_anteile As System.Windows.Forms.Label
    Friend WithEvents bt_ende As System.Windows.Forms.Button
    Friend WithEvents bt_zurück As System.Windows.Forms.Button
    Friend WithEvents tb_pfad As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tb_Vergabenummer As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents anz_positionen As System.Windows.Forms.TextBox
    Friend WithEvents anz_stufen As System.Windows.Forms.TextBox
    Friend WithEvents anz_langtexte As System.Windows.Forms.TextBox
    Friend WithEvents T_LAENGE_LTX As System.Windows.Forms.TextBox
    Friend WithEvents BT_INFO As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tb_zip As System.Windows.Forms.TextBox
End Class
