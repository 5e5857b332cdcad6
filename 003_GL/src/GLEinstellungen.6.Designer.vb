Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree

Partial Class GLEinstellungen
	Inherits CYLARIA.ENTW.iBS.iBSForm

	'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
	'Pode ser modificado usando o Windows Form Designer.  
	'Não o modifique usando o editor de códigos.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart6()
        Dim EditorButton155 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton156 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim EditorButton159 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton160 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim EditorButton161 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton162 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.uteEloOAT_Stichwortliste.iBSAutoSelect = True
        Me.uteEloOAT_Stichwortliste.iBSFNr = 0
        Me.uteEloOAT_Stichwortliste.iBSMerkmal01 = Nothing
        Me.uteEloOAT_Stichwortliste.iBSMerkmal02 = Nothing
        Me.uteEloOAT_Stichwortliste.iBSPruefStatus = Nothing
        Me.uteEloOAT_Stichwortliste.iBSSMOD_ok = False
        Me.uteEloOAT_Stichwortliste.Location = New System.Drawing.Point(159, 30)
        Me.uteEloOAT_Stichwortliste.Name = "uteEloOAT_Stichwortliste"
        Me.uteEloOAT_Stichwortliste.Size = New System.Drawing.Size(216, 21)
        Me.uteEloOAT_Stichwortliste.TabIndex = 46
        Me.IBSLabel127.AutoSize = True
        Me.IBSLabel127.iBSMerkmal01 = Nothing
        Me.IBSLabel127.iBSMerkmal02 = Nothing
        Me.IBSLabel127.Location = New System.Drawing.Point(22, 34)
        Me.IBSLabel127.Name = "IBSLabel127"
        Me.IBSLabel127.Size = New System.Drawing.Size(118, 13)
        Me.IBSLabel127.TabIndex = 45
        Me.IBSLabel127.Text = "Name der Stichwortliste"
        Me.GroupBox20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox20.Controls.Add(Me.IBSLabel116)
        Me.GroupBox20.Controls.Add(Me.uteEloOATANGEBOT_Mask_Id)
        Me.GroupBox20.Controls.Add(Me.IBSLabel117)
        Me.GroupBox20.Controls.Add(Me.uteEloOATANGEBOT_Ordner_Id)
        Me.GroupBox20.Controls.Add(Me.IBSLabel121)
        Me.GroupBox20.Controls.Add(Me.IBSLabel115)
        Me.GroupBox20.Controls.Add(Me.IBSLabel118)
        Me.GroupBox20.Controls.Add(Me.uteEloOATAUSRNG_Ordner_Id)
        Me.GroupBox20.Controls.Add(Me.IBSLabel119)
        Me.GroupBox20.Controls.Add(Me.uteEloOATAUSRNG_Mask_Id)
        Me.GroupBox20.Controls.Add(Me.IBSLabel120)
        Me.GroupBox20.Controls.Add(Me.uteEloOATEINRNG_Mask_Id)
        Me.GroupBox20.Controls.Add(Me.IBSLabel122)
        Me.GroupBox20.Controls.Add(Me.uteEloOATEINRNG_Ordner_Id)
        Me.GroupBox20.Controls.Add(Me.IBSLabel123)
        Me.GroupBox20.Location = New System.Drawing.Point(3, 121)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(891, 144)
        Me.GroupBox20.TabIndex = 18
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "ELO-Ordner und -Verschlagwortungsmasken"
        '
        'IBSLabel116
        '
        Me.IBSLabel116.AutoSize = True
        Me.IBSLabel116.iBSMerkmal01 = Nothing
        Me.IBSLabel116.iBSMerkmal02 = Nothing
        Me.IBSLabel116.Location = New System.Drawing.Point(22, 102)
        Me.IBSLabel116.Name = "IBSLabel116"
        Me.IBSLabel116.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel116.TabIndex = 44
        Me.IBSLabel116.Text = "Angebote"
        '
        'uteEloOATANGEBOT_Mask_Id
        '
        Me.uteEloOATANGEBOT_Mask_Id.iBSAutoSelect = True
        Me.uteEloOATANGEBOT_Mask_Id.iBSFNr = 0
        Me.uteEloOATANGEBOT_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloOATANGEBOT_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloOATANGEBOT_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloOATANGEBOT_Mask_Id.iBSSMOD_ok = False
        Me.uteEloOATANGEBOT_Mask_Id.Location = New System.Drawing.Point(375, 98)
        Me.uteEloOATANGEBOT_Mask_Id.Name = "uteEloOATANGEBOT_Mask_Id"
        Me.uteEloOATANGEBOT_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloOATANGEBOT_Mask_Id.TabIndex = 41
        '
        'IBSLabel117
        '
        Me.IBSLabel117.AutoSize = True
        Me.IBSLabel117.iBSMerkmal01 = Nothing
        Me.IBSLabel117.iBSMerkmal02 = Nothing
        Me.IBSLabel117.Location = New System.Drawing.Point(321, 102)
        Me.IBSLabel117.Name = "IBSLabel117"
        Me.IBSLabel117.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel117.TabIndex = 43
        Me.IBSLabel117.Text = "Mask_Id"
        '
        'uteEloOATANGEBOT_Ordner_Id
        '
        Me.uteEloOATANGEBOT_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloOATANGEBOT_Ordner_Id.iBSAutoSelect = True
        Me.uteEloOATANGEBOT_Ordner_Id.iBSFNr = 0
        Me.uteEloOATANGEBOT_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloOATANGEBOT_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloOATANGEBOT_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloOATANGEBOT_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloOATANGEBOT_Ordner_Id.Location = New System.Drawing.Point(207, 98)
        Me.uteEloOATANGEBOT_Ordner_Id.Name = "uteEloOATANGEBOT_Ordner_Id"
        Me.uteEloOATANGEBOT_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloOATANGEBOT_Ordner_Id.TabIndex = 40
        '
        'IBSLabel121
        '
        Me.IBSLabel121.AutoSize = True
        Me.IBSLabel121.iBSMerkmal01 = Nothing
        Me.IBSLabel121.iBSMerkmal02 = Nothing
        Me.IBSLabel121.Location = New System.Drawing.Point(150, 102)
        Me.IBSLabel121.Name = "IBSLabel121"
        Me.IBSLabel121.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel121.TabIndex = 42
        Me.IBSLabel121.Text = "Ordner-Id"
        '
        'IBSLabel115
        '
        Me.IBSLabel115.AutoSize = True
        Me.IBSLabel115.iBSMerkmal01 = Nothing
        Me.IBSLabel115.iBSMerkmal02 = Nothing
        Me.IBSLabel115.Location = New System.Drawing.Point(22, 38)
        Me.IBSLabel115.Name = "IBSLabel115"
        Me.IBSLabel115.Size = New System.Drawing.Size(111, 13)
        Me.IBSLabel115.TabIndex = 39
        Me.IBSLabel115.Text = "Ausgangsrechnungen"
        '
        'IBSLabel118
        '
        Me.IBSLabel118.AutoSize = True
        Me.IBSLabel118.iBSMerkmal01 = Nothing
        Me.IBSLabel118.iBSMerkmal02 = Nothing
        Me.IBSLabel118.Location = New System.Drawing.Point(22, 65)
        Me.IBSLabel118.Name = "IBSLabel118"
        Me.IBSLabel118.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel118.TabIndex = 36
        Me.IBSLabel118.Text = "Eingangsrechnungen"
        '
        'uteEloOATAUSRNG_Ordner_Id
        '
        Me.uteEloOATAUSRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloOATAUSRNG_Ordner_Id.iBSAutoSelect = True
        Me.uteEloOATAUSRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloOATAUSRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloOATAUSRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloOATAUSRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloOATAUSRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloOATAUSRNG_Ordner_Id.Location = New System.Drawing.Point(207, 34)
        Me.uteEloOATAUSRNG_Ordner_Id.Name = "uteEloOATAUSRNG_Ordner_Id"
        Me.uteEloOATAUSRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloOATAUSRNG_Ordner_Id.TabIndex = 4
        '
        'IBSLabel119
        '
        Me.IBSLabel119.AutoSize = True
        Me.IBSLabel119.iBSMerkmal01 = Nothing
        Me.IBSLabel119.iBSMerkmal02 = Nothing
        Me.IBSLabel119.Location = New System.Drawing.Point(150, 38)
        Me.IBSLabel119.Name = "IBSLabel119"
        Me.IBSLabel119.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel119.TabIndex = 31
        Me.IBSLabel119.Text = "Ordner-Id"
        '
        'uteEloOATAUSRNG_Mask_Id
        '
        Me.uteEloOATAUSRNG_Mask_Id.iBSAutoSelect = True
        Me.uteEloOATAUSRNG_Mask_Id.iBSFNr = 0
        Me.uteEloOATAUSRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloOATAUSRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloOATAUSRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloOATAUSRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloOATAUSRNG_Mask_Id.Location = New System.Drawing.Point(375, 34)
        Me.uteEloOATAUSRNG_Mask_Id.Name = "uteEloOATAUSRNG_Mask_Id"
        Me.uteEloOATAUSRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloOATAUSRNG_Mask_Id.TabIndex = 5
        '
        'IBSLabel120
        '
        Me.IBSLabel120.AutoSize = True
        Me.IBSLabel120.iBSMerkmal01 = Nothing
        Me.IBSLabel120.iBSMerkmal02 = Nothing
        Me.IBSLabel120.Location = New System.Drawing.Point(321, 38)
        Me.IBSLabel120.Name = "IBSLabel120"
        Me.IBSLabel120.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel120.TabIndex = 30
        Me.IBSLabel120.Text = "Mask_Id"
        '
        'uteEloOATEINRNG_Mask_Id
        '
        Me.uteEloOATEINRNG_Mask_Id.iBSAutoSelect = True
        Me.uteEloOATEINRNG_Mask_Id.iBSFNr = 0
        Me.uteEloOATEINRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloOATEINRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloOATEINRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloOATEINRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloOATEINRNG_Mask_Id.Location = New System.Drawing.Point(375, 61)
        Me.uteEloOATEINRNG_Mask_Id.Name = "uteEloOATEINRNG_Mask_Id"
        Me.uteEloOATEINRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloOATEINRNG_Mask_Id.TabIndex = 7
        '
        'IBSLabel122
        '
        Me.IBSLabel122.AutoSize = True
        Me.IBSLabel122.iBSMerkmal01 = Nothing
        Me.IBSLabel122.iBSMerkmal02 = Nothing
        Me.IBSLabel122.Location = New System.Drawing.Point(321, 65)
        Me.IBSLabel122.Name = "IBSLabel122"
        Me.IBSLabel122.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel122.TabIndex = 27
        Me.IBSLabel122.Text = "Mask_Id"
        '
        'uteEloOATEINRNG_Ordner_Id
        '
        Me.uteEloOATEINRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloOATEINRNG_Ordner_Id.iBSAutoSelect = True
        Me.uteEloOATEINRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloOATEINRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloOATEINRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloOATEINRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloOATEINRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloOATEINRNG_Ordner_Id.Location = New System.Drawing.Point(207, 61)
        Me.uteEloOATEINRNG_Ordner_Id.Name = "uteEloOATEINRNG_Ordner_Id"
        Me.uteEloOATEINRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloOATEINRNG_Ordner_Id.TabIndex = 6
        '
        'IBSLabel123
        '
        Me.IBSLabel123.AutoSize = True
        Me.IBSLabel123.iBSMerkmal01 = Nothing
        Me.IBSLabel123.iBSMerkmal02 = Nothing
        Me.IBSLabel123.Location = New System.Drawing.Point(150, 65)
        Me.IBSLabel123.Name = "IBSLabel123"
        Me.IBSLabel123.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel123.TabIndex = 26
        Me.IBSLabel123.Text = "Ordner-Id"
        '
        'GroupBox16
        '
        Me.GroupBox16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox16.Controls.Add(Me.uteEloOATAusgabeVerzeichnis)
        Me.GroupBox16.Controls.Add(Me.IBSLabel86)
        Me.GroupBox16.Controls.Add(Me.uteEloOATFirmen)
        Me.GroupBox16.Controls.Add(Me.IBSLabel87)
        Me.GroupBox16.Controls.Add(Me.IBSLabel88)
        Me.GroupBox16.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(891, 112)
        Me.GroupBox16.TabIndex = 17
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Vorgaben für die Matchingdaten"
        '
        'uteEloOATAusgabeVerzeichnis
        '
        Me.uteEloOATAusgabeVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.srch_16
        EditorButton155.Appearance = Appearance1
        EditorButton155.Key = "PFAD"
        EditorButton156.Key = "VERSION"
        EditorButton156.Text = "Elster-Version"
        EditorButton156.Visible = False
        Me.uteEloOATAusgabeVerzeichnis.ButtonsRight.Add(EditorButton155)
        Me.uteEloOATAusgabeVerzeichnis.ButtonsRight.Add(EditorButton156)
        Me.uteEloOATAusgabeVerzeichnis.iBSAutoSelect = True
        Me.uteEloOATAusgabeVerzeichnis.iBSFNr = 0
        Me.uteEloOATAusgabeVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteEloOATAusgabeVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteEloOATAusgabeVerzeichnis.iBSPruefStatus = Nothing
        Me.uteEloOATAusgabeVerzeichnis.iBSSMOD_ok = False
        Me.uteEloOATAusgabeVerzeichnis.Location = New System.Drawing.Point(130, 23)
        Me.uteEloOATAusgabeVerzeichnis.MaxLength = 256
        Me.uteEloOATAusgabeVerzeichnis.Name = "uteEloOATAusgabeVerzeichnis"
        Me.uteEloOATAusgabeVerzeichnis.ShowOverflowIndicator = True
        Me.uteEloOATAusgabeVerzeichnis.Size = New System.Drawing.Size(755, 21)
        Me.uteEloOATAusgabeVerzeichnis.TabIndex = 5
        '
        'IBSLabel86
        '
        Me.IBSLabel86.AutoSize = True
        Me.IBSLabel86.iBSMerkmal01 = Nothing
        Me.IBSLabel86.iBSMerkmal02 = Nothing
        Me.IBSLabel86.Location = New System.Drawing.Point(127, 74)
        Me.IBSLabel86.Name = "IBSLabel86"
        Me.IBSLabel86.Size = New System.Drawing.Size(312, 13)
        Me.IBSLabel86.TabIndex = 4
        Me.IBSLabel86.Text = "(Die Firmennummern müssen mit dem Zeichen ! getrennt werden)"
        '
        'uteEloOATFirmen
        '
        Me.uteEloOATFirmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloOATFirmen.iBSAutoSelect = True
        Me.uteEloOATFirmen.iBSFNr = 0
        Me.uteEloOATFirmen.iBSMerkmal01 = Nothing
        Me.uteEloOATFirmen.iBSMerkmal02 = Nothing
        Me.uteEloOATFirmen.iBSPruefStatus = Nothing
        Me.uteEloOATFirmen.iBSSMOD_ok = False
        Me.uteEloOATFirmen.Location = New System.Drawing.Point(130, 50)
        Me.uteEloOATFirmen.Name = "uteEloOATFirmen"
        Me.uteEloOATFirmen.Size = New System.Drawing.Size(755, 21)
        Me.uteEloOATFirmen.TabIndex = 3
        '
        'IBSLabel87
        '
        Me.IBSLabel87.AutoSize = True
        Me.IBSLabel87.iBSMerkmal01 = Nothing
        Me.IBSLabel87.iBSMerkmal02 = Nothing
        Me.IBSLabel87.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel87.Name = "IBSLabel87"
        Me.IBSLabel87.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel87.TabIndex = 2
        Me.IBSLabel87.Text = "Firmen"
        '
        'IBSLabel88
        '
        Me.IBSLabel88.AutoSize = True
        Me.IBSLabel88.iBSMerkmal01 = Nothing
        Me.IBSLabel88.iBSMerkmal02 = Nothing
        Me.IBSLabel88.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel88.Name = "IBSLabel88"
        Me.IBSLabel88.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel88.TabIndex = 0
        Me.IBSLabel88.Text = "Ausgabeverzeichnis"
        '
        'UltraTabPageControl29
        '
        Me.UltraTabPageControl29.Controls.Add(Me.GroupBox25)
        Me.UltraTabPageControl29.Controls.Add(Me.GroupBox26)
        Me.UltraTabPageControl29.Controls.Add(Me.GroupBox27)
        Me.UltraTabPageControl29.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl29.Name = "UltraTabPageControl29"
        Me.UltraTabPageControl29.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox25
        '
        Me.GroupBox25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox25.Controls.Add(Me.uneEloTortatixStempelBezahltY)
        Me.GroupBox25.Controls.Add(Me.uneEloTortatixStempelBezahltX)
        Me.GroupBox25.Controls.Add(Me.IBSLabel142)
        Me.GroupBox25.Controls.Add(Me.IBSLabel143)
        Me.GroupBox25.Controls.Add(Me.IBSLabel144)
        Me.GroupBox25.Controls.Add(Me.uteEloTortatixStempelBezahlt)
        Me.GroupBox25.Controls.Add(Me.IBSLabel145)
        Me.GroupBox25.Location = New System.Drawing.Point(3, 260)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(882, 465)
        Me.GroupBox25.TabIndex = 18
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "ELO-Textstempel"
        '
        'uneEloTortatixStempelBezahltY
        '
        Me.uneEloTortatixStempelBezahltY.FormatString = "0"
        Me.uneEloTortatixStempelBezahltY.iBSAutoSelect = False
        Me.uneEloTortatixStempelBezahltY.iBSFNr = 0
        Me.uneEloTortatixStempelBezahltY.iBSMerkmal01 = Nothing
        Me.uneEloTortatixStempelBezahltY.iBSMerkmal02 = Nothing
        Me.uneEloTortatixStempelBezahltY.iBSPruefStatus = Nothing
        Me.uneEloTortatixStempelBezahltY.iBSSMOD_ok = False
        Me.uneEloTortatixStempelBezahltY.Location = New System.Drawing.Point(391, 26)
        Me.uneEloTortatixStempelBezahltY.MaskInput = "nnn"
        Me.uneEloTortatixStempelBezahltY.MaxValue = 999
        Me.uneEloTortatixStempelBezahltY.MinValue = 0
        Me.uneEloTortatixStempelBezahltY.Name = "uneEloTortatixStempelBezahltY"
        Me.uneEloTortatixStempelBezahltY.Nullable = True
        Me.uneEloTortatixStempelBezahltY.Size = New System.Drawing.Size(50, 21)
        Me.uneEloTortatixStempelBezahltY.TabIndex = 15
        '
        'uneEloTortatixStempelBezahltX
        '
        Me.uneEloTortatixStempelBezahltX.FormatString = "0"
        Me.uneEloTortatixStempelBezahltX.iBSAutoSelect = False
        Me.uneEloTortatixStempelBezahltX.iBSFNr = 0
        Me.uneEloTortatixStempelBezahltX.iBSMerkmal01 = Nothing
        Me.uneEloTortatixStempelBezahltX.iBSMerkmal02 = Nothing
        Me.uneEloTortatixStempelBezahltX.iBSPruefStatus = Nothing
        Me.uneEloTortatixStempelBezahltX.iBSSMOD_ok = False
        Me.uneEloTortatixStempelBezahltX.Location = New System.Drawing.Point(308, 26)
        Me.uneEloTortatixStempelBezahltX.MaskInput = "nnn"
        Me.uneEloTortatixStempelBezahltX.MaxValue = 999
        Me.uneEloTortatixStempelBezahltX.MinValue = 0
        Me.uneEloTortatixStempelBezahltX.Name = "uneEloTortatixStempelBezahltX"
        Me.uneEloTortatixStempelBezahltX.Nullable = True
        Me.uneEloTortatixStempelBezahltX.Size = New System.Drawing.Size(50, 21)
        Me.uneEloTortatixStempelBezahltX.TabIndex = 14
        '
        'IBSLabel142
        '
        Me.IBSLabel142.AutoSize = True
        Me.IBSLabel142.iBSMerkmal01 = Nothing
        Me.IBSLabel142.iBSMerkmal02 = Nothing
        Me.IBSLabel142.Location = New System.Drawing.Point(389, 0)
        Me.IBSLabel142.Name = "IBSLabel142"
        Me.IBSLabel142.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel142.TabIndex = 13
        Me.IBSLabel142.Text = "y-Position"
        '
        'IBSLabel143
        '
        Me.IBSLabel143.AutoSize = True
        Me.IBSLabel143.iBSMerkmal01 = Nothing
        Me.IBSLabel143.iBSMerkmal02 = Nothing
        Me.IBSLabel143.Location = New System.Drawing.Point(305, 0)
        Me.IBSLabel143.Name = "IBSLabel143"
        Me.IBSLabel143.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel143.TabIndex = 12
        Me.IBSLabel143.Text = "x-Position"
        '
        'IBSLabel144
        '
        Me.IBSLabel144.AutoSize = True
        Me.IBSLabel144.iBSMerkmal01 = Nothing
        Me.IBSLabel144.iBSMerkmal02 = Nothing
        Me.IBSLabel144.Location = New System.Drawing.Point(150, 0)
        Me.IBSLabel144.Name = "IBSLabel144"
        Me.IBSLabel144.Size = New System.Drawing.Size(71, 13)
        Me.IBSLabel144.TabIndex = 11
        Me.IBSLabel144.Text = "Stempelname"
        '
        'uteEloTortatixStempelBezahlt
        '
        Me.uteEloTortatixStempelBezahlt.iBSAutoSelect = False
        Me.uteEloTortatixStempelBezahlt.iBSFNr = 0
        Me.uteEloTortatixStempelBezahlt.iBSMerkmal01 = Nothing
        Me.uteEloTortatixStempelBezahlt.iBSMerkmal02 = Nothing
        Me.uteEloTortatixStempelBezahlt.iBSPruefStatus = Nothing
        Me.uteEloTortatixStempelBezahlt.iBSSMOD_ok = False
        Me.uteEloTortatixStempelBezahlt.Location = New System.Drawing.Point(153, 26)
        Me.uteEloTortatixStempelBezahlt.Name = "uteEloTortatixStempelBezahlt"
        Me.uteEloTortatixStempelBezahlt.Size = New System.Drawing.Size(136, 21)
        Me.uteEloTortatixStempelBezahlt.TabIndex = 10
        '
        'IBSLabel145
        '
        Me.IBSLabel145.AutoSize = True
        Me.IBSLabel145.iBSMerkmal01 = Nothing
        Me.IBSLabel145.iBSMerkmal02 = Nothing
        Me.IBSLabel145.Location = New System.Drawing.Point(22, 30)
        Me.IBSLabel145.Name = "IBSLabel145"
        Me.IBSLabel145.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel145.TabIndex = 9
        Me.IBSLabel145.Text = "Bezahlt-Stempel"
        '
        'GroupBox26
        '
        Me.GroupBox26.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox26.Controls.Add(Me.uteEloTortatixEINRNG_Mask_Id)
        Me.GroupBox26.Controls.Add(Me.IBSLabel149)
        Me.GroupBox26.Controls.Add(Me.uteEloTortatixEINRNG_Ordner_Id)
        Me.GroupBox26.Controls.Add(Me.IBSLabel150)
        Me.GroupBox26.Controls.Add(Me.IBSLabel151)
        Me.GroupBox26.Controls.Add(Me.uteEloTortatixAUSRNG_Mask_Id)
        Me.GroupBox26.Controls.Add(Me.IBSLabel152)
        Me.GroupBox26.Controls.Add(Me.uteEloTortatixAUSRNG_Ordner_Id)
        Me.GroupBox26.Controls.Add(Me.IBSLabel153)
        Me.GroupBox26.Controls.Add(Me.IBSLabel154)
        Me.GroupBox26.Location = New System.Drawing.Point(3, 121)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(882, 133)
        Me.GroupBox26.TabIndex = 17
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "ELO-Ordner und -Verschlagwortungsmasken"
        '
        'uteEloTortatixEINRNG_Mask_Id
        '
        Me.uteEloTortatixEINRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloTortatixEINRNG_Mask_Id.iBSFNr = 0
        Me.uteEloTortatixEINRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloTortatixEINRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloTortatixEINRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloTortatixEINRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloTortatixEINRNG_Mask_Id.Location = New System.Drawing.Point(359, 24)
        Me.uteEloTortatixEINRNG_Mask_Id.Name = "uteEloTortatixEINRNG_Mask_Id"
        Me.uteEloTortatixEINRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloTortatixEINRNG_Mask_Id.TabIndex = 1
        '
        'IBSLabel149
        '
        Me.IBSLabel149.AutoSize = True
        Me.IBSLabel149.iBSMerkmal01 = Nothing
        Me.IBSLabel149.iBSMerkmal02 = Nothing
        Me.IBSLabel149.Location = New System.Drawing.Point(305, 28)
        Me.IBSLabel149.Name = "IBSLabel149"
        Me.IBSLabel149.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel149.TabIndex = 11
        Me.IBSLabel149.Text = "Mask_Id"
        '
        'uteEloTortatixEINRNG_Ordner_Id
        '
        Me.uteEloTortatixEINRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloTortatixEINRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloTortatixEINRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloTortatixEINRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloTortatixEINRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloTortatixEINRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloTortatixEINRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloTortatixEINRNG_Ordner_Id.Location = New System.Drawing.Point(207, 24)
        Me.uteEloTortatixEINRNG_Ordner_Id.Name = "uteEloTortatixEINRNG_Ordner_Id"
        Me.uteEloTortatixEINRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloTortatixEINRNG_Ordner_Id.TabIndex = 0
        '
        'IBSLabel150
        '
        Me.IBSLabel150.AutoSize = True
        Me.IBSLabel150.iBSMerkmal01 = Nothing
        Me.IBSLabel150.iBSMerkmal02 = Nothing
        Me.IBSLabel150.Location = New System.Drawing.Point(150, 28)
        Me.IBSLabel150.Name = "IBSLabel150"
        Me.IBSLabel150.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel150.TabIndex = 9
        Me.IBSLabel150.Text = "Ordner-Id"
        '
        'IBSLabel151
        '
        Me.IBSLabel151.AutoSize = True
        Me.IBSLabel151.iBSMerkmal01 = Nothing
        Me.IBSLabel151.iBSMerkmal02 = Nothing
        Me.IBSLabel151.Location = New System.Drawing.Point(22, 28)
        Me.IBSLabel151.Name = "IBSLabel151"
        Me.IBSLabel151.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel151.TabIndex = 8
        Me.IBSLabel151.Text = "Eingangsrechnungen"
        '
        'uteEloTortatixAUSRNG_Mask_Id
        '
        Me.uteEloTortatixAUSRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloTortatixAUSRNG_Mask_Id.iBSFNr = 0
        Me.uteEloTortatixAUSRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloTortatixAUSRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloTortatixAUSRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloTortatixAUSRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloTortatixAUSRNG_Mask_Id.Location = New System.Drawing.Point(359, 51)
        Me.uteEloTortatixAUSRNG_Mask_Id.Name = "uteEloTortatixAUSRNG_Mask_Id"
        Me.uteEloTortatixAUSRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloTortatixAUSRNG_Mask_Id.TabIndex = 3
        '
        'IBSLabel152
        '
        Me.IBSLabel152.AutoSize = True
        Me.IBSLabel152.iBSMerkmal01 = Nothing
        Me.IBSLabel152.iBSMerkmal02 = Nothing
        Me.IBSLabel152.Location = New System.Drawing.Point(305, 55)
        Me.IBSLabel152.Name = "IBSLabel152"
        Me.IBSLabel152.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel152.TabIndex = 6
        Me.IBSLabel152.Text = "Mask_Id"
        '
        'uteEloTortatixAUSRNG_Ordner_Id
        '
        Me.uteEloTortatixAUSRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloTortatixAUSRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloTortatixAUSRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloTortatixAUSRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloTortatixAUSRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloTortatixAUSRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloTortatixAUSRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloTortatixAUSRNG_Ordner_Id.Location = New System.Drawing.Point(207, 51)
        Me.uteEloTortatixAUSRNG_Ordner_Id.Name = "uteEloTortatixAUSRNG_Ordner_Id"
        Me.uteEloTortatixAUSRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloTortatixAUSRNG_Ordner_Id.TabIndex = 2
        '
        'IBSLabel153
        '
        Me.IBSLabel153.AutoSize = True
        Me.IBSLabel153.iBSMerkmal01 = Nothing
        Me.IBSLabel153.iBSMerkmal02 = Nothing
        Me.IBSLabel153.Location = New System.Drawing.Point(150, 55)
        Me.IBSLabel153.Name = "IBSLabel153"
        Me.IBSLabel153.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel153.TabIndex = 4
        Me.IBSLabel153.Text = "Ordner-Id"
        '
        'IBSLabel154
        '
        Me.IBSLabel154.AutoSize = True
        Me.IBSLabel154.iBSMerkmal01 = Nothing
        Me.IBSLabel154.iBSMerkmal02 = Nothing
        Me.IBSLabel154.Location = New System.Drawing.Point(22, 55)
        Me.IBSLabel154.Name = "IBSLabel154"
        Me.IBSLabel154.Size = New System.Drawing.Size(111, 13)
        Me.IBSLabel154.TabIndex = 3
        Me.IBSLabel154.Text = "Ausgangsrechnungen"
        '
        'GroupBox27
        '
        Me.GroupBox27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox27.Controls.Add(Me.uteEloTortatixAusgabeVerzeichnis)
        Me.GroupBox27.Controls.Add(Me.IBSLabel155)
        Me.GroupBox27.Controls.Add(Me.uteEloTortatixFirmen)
        Me.GroupBox27.Controls.Add(Me.IBSLabel156)
        Me.GroupBox27.Controls.Add(Me.IBSLabel157)
        Me.GroupBox27.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(882, 112)
        Me.GroupBox27.TabIndex = 16
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "Vorgaben für die Matchingdaten"
        '
        'uteEloTortatixAusgabeVerzeichnis
        '
        Me.uteEloTortatixAusgabeVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.Image = My.Resources.Resources.srch_16
        EditorButton159.Appearance = Appearance5
        EditorButton159.Key = "PFAD"
        EditorButton160.Key = "VERSION"
        EditorButton160.Text = "Elster-Version"
        EditorButton160.Visible = False
        Me.uteEloTortatixAusgabeVerzeichnis.ButtonsRight.Add(EditorButton159)
        Me.uteEloTortatixAusgabeVerzeichnis.ButtonsRight.Add(EditorButton160)
        Me.uteEloTortatixAusgabeVerzeichnis.iBSAutoSelect = True
        Me.uteEloTortatixAusgabeVerzeichnis.iBSFNr = 0
        Me.uteEloTortatixAusgabeVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteEloTortatixAusgabeVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteEloTortatixAusgabeVerzeichnis.iBSPruefStatus = Nothing
        Me.uteEloTortatixAusgabeVerzeichnis.iBSSMOD_ok = False
        Me.uteEloTortatixAusgabeVerzeichnis.Location = New System.Drawing.Point(130, 23)
        Me.uteEloTortatixAusgabeVerzeichnis.MaxLength = 256
        Me.uteEloTortatixAusgabeVerzeichnis.Name = "uteEloTortatixAusgabeVerzeichnis"
        Me.uteEloTortatixAusgabeVerzeichnis.ShowOverflowIndicator = True
        Me.uteEloTortatixAusgabeVerzeichnis.Size = New System.Drawing.Size(746, 21)
        Me.uteEloTortatixAusgabeVerzeichnis.TabIndex = 5
        '
        'IBSLabel155
        '
        Me.IBSLabel155.AutoSize = True
        Me.IBSLabel155.iBSMerkmal01 = Nothing
        Me.IBSLabel155.iBSMerkmal02 = Nothing
        Me.IBSLabel155.Location = New System.Drawing.Point(127, 74)
        Me.IBSLabel155.Name = "IBSLabel155"
        Me.IBSLabel155.Size = New System.Drawing.Size(312, 13)
        Me.IBSLabel155.TabIndex = 4
        Me.IBSLabel155.Text = "(Die Firmennummern müssen mit dem Zeichen ! getrennt werden)"
        '
        'uteEloTortatixFirmen
        '
        Me.uteEloTortatixFirmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloTortatixFirmen.iBSAutoSelect = True
        Me.uteEloTortatixFirmen.iBSFNr = 0
        Me.uteEloTortatixFirmen.iBSMerkmal01 = Nothing
        Me.uteEloTortatixFirmen.iBSMerkmal02 = Nothing
        Me.uteEloTortatixFirmen.iBSPruefStatus = Nothing
        Me.uteEloTortatixFirmen.iBSSMOD_ok = False
        Me.uteEloTortatixFirmen.Location = New System.Drawing.Point(130, 50)
        Me.uteEloTortatixFirmen.Name = "uteEloTortatixFirmen"
        Me.uteEloTortatixFirmen.Size = New System.Drawing.Size(746, 21)
        Me.uteEloTortatixFirmen.TabIndex = 3
        '
        'IBSLabel156
        '
        Me.IBSLabel156.AutoSize = True
        Me.IBSLabel156.iBSMerkmal01 = Nothing
        Me.IBSLabel156.iBSMerkmal02 = Nothing
        Me.IBSLabel156.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel156.Name = "IBSLabel156"
        Me.IBSLabel156.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel156.TabIndex = 2
        Me.IBSLabel156.Text = "Firmen"
        '
        'IBSLabel157
        '
        Me.IBSLabel157.AutoSize = True
        Me.IBSLabel157.iBSMerkmal01 = Nothing
        Me.IBSLabel157.iBSMerkmal02 = Nothing
        Me.IBSLabel157.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel157.Name = "IBSLabel157"
        Me.IBSLabel157.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel157.TabIndex = 0
        Me.IBSLabel157.Text = "Ausgabeverzeichnis"
        '
        'UltraTabPageControl32
        '
        Me.UltraTabPageControl32.Controls.Add(Me.GroupBox30)
        Me.UltraTabPageControl32.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl32.Name = "UltraTabPageControl32"
        Me.UltraTabPageControl32.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox30
        '
        Me.GroupBox30.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox30.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(891, 133)
        Me.GroupBox30.TabIndex = 18
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "ELO-Ordner und -Verschlagwortungsmasken"
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.IBSLabel14)
        Me.UltraTabPageControl15.Controls.Add(Me.uteDocuWare_Parameter1)
        Me.UltraTabPageControl15.Controls.Add(Me.IBSLabel13)
        Me.UltraTabPageControl15.Controls.Add(Me.uteDocuWare_AufrufEXE)
        Me.UltraTabPageControl15.Controls.Add(Me.uchkDocuWare)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(11, 134)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(91, 13)
        Me.IBSLabel14.TabIndex = 56
        Me.IBSLabel14.Text = "Aufrufparameter 1"
        '
        'uteDocuWare_Parameter1
        '
        Me.uteDocuWare_Parameter1.iBSAutoSelect = True
        Me.uteDocuWare_Parameter1.iBSFNr = 0
        Me.uteDocuWare_Parameter1.iBSMerkmal01 = Nothing
        Me.uteDocuWare_Parameter1.iBSMerkmal02 = Nothing
        Me.uteDocuWare_Parameter1.iBSPruefStatus = Nothing
        Me.uteDocuWare_Parameter1.iBSSMOD_ok = False
        Me.uteDocuWare_Parameter1.Location = New System.Drawing.Point(108, 130)
        Me.uteDocuWare_Parameter1.MaxLength = 100
        Me.uteDocuWare_Parameter1.Name = "uteDocuWare_Parameter1"
        Me.uteDocuWare_Parameter1.ShowOverflowIndicator = True
        Me.uteDocuWare_Parameter1.Size = New System.Drawing.Size(94, 21)
        Me.uteDocuWare_Parameter1.TabIndex = 55
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(128, 13)
        Me.IBSLabel13.TabIndex = 10
        Me.IBSLabel13.Text = "Pfadname der Aufruf-EXE"
        '
        'uteDocuWare_AufrufEXE
        '
        Me.uteDocuWare_AufrufEXE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.Image = My.Resources.Resources.srch_16
        Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton161.Appearance = Appearance6
        EditorButton161.Key = "PFAD"
        Me.uteDocuWare_AufrufEXE.ButtonsRight.Add(EditorButton161)
        Me.uteDocuWare_AufrufEXE.iBSAutoSelect = False
        Me.uteDocuWare_AufrufEXE.iBSFNr = 0
        Me.uteDocuWare_AufrufEXE.iBSMerkmal01 = Nothing
        Me.uteDocuWare_AufrufEXE.iBSMerkmal02 = Nothing
        Me.uteDocuWare_AufrufEXE.iBSPruefStatus = Nothing
        Me.uteDocuWare_AufrufEXE.iBSSMOD_ok = False
        Me.uteDocuWare_AufrufEXE.Location = New System.Drawing.Point(11, 94)
        Me.uteDocuWare_AufrufEXE.Name = "uteDocuWare_AufrufEXE"
        Me.uteDocuWare_AufrufEXE.Size = New System.Drawing.Size(695, 21)
        Me.uteDocuWare_AufrufEXE.TabIndex = 9
        '
        'uchkDocuWare
        '
        Me.uchkDocuWare.Location = New System.Drawing.Point(11, 22)
        Me.uchkDocuWare.Name = "uchkDocuWare"
        Me.uchkDocuWare.Size = New System.Drawing.Size(447, 20)
        Me.uchkDocuWare.TabIndex = 7
        Me.uchkDocuWare.Text = "Anschluss Archivsystem DocuWare"
        '
        'UltraTabPageControl18
        '
        Me.UltraTabPageControl18.Controls.Add(Me.IBSLabel55)
        Me.UltraTabPageControl18.Controls.Add(Me.uteWINDREAM_AufrufEXE)
        Me.UltraTabPageControl18.Controls.Add(Me.uchkWINDREAM)
        Me.UltraTabPageControl18.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl18.Name = "UltraTabPageControl18"
        Me.UltraTabPageControl18.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel55
        '
        Me.IBSLabel55.AutoSize = True
        Me.IBSLabel55.iBSMerkmal01 = Nothing
        Me.IBSLabel55.iBSMerkmal02 = Nothing
        Me.IBSLabel55.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel55.Name = "IBSLabel55"
        Me.IBSLabel55.Size = New System.Drawing.Size(175, 13)
        Me.IBSLabel55.TabIndex = 13
        Me.IBSLabel55.Text = "Pfadname der EXE windream Show"
        '
        'uteWINDREAM_AufrufEXE
        '
        Me.uteWINDREAM_AufrufEXE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.Image = My.Resources.Resources.srch_16
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton162.Appearance = Appearance7
        EditorButton162.Key = "PFAD"
        Me.uteWINDREAM_AufrufEXE.ButtonsRight.Add(EditorButton162)
        Me.uteWINDREAM_AufrufEXE.iBSAutoSelect = False
        Me.uteWINDREAM_AufrufEXE.iBSFNr = 0
        Me.uteWINDREAM_AufrufEXE.iBSMerkmal01 = Nothing
        Me.uteWINDREAM_AufrufEXE.iBSMerkmal02 = Nothing
        Me.uteWINDREAM_AufrufEXE.iBSPruefStatus = Nothing
        Me.uteWINDREAM_AufrufEXE.iBSSMOD_ok = False
        Me.uteWINDREAM_AufrufEXE.Location = New System.Drawing.Point(11, 94)
        Me.uteWINDREAM_AufrufEXE.Name = "uteWINDREAM_AufrufEXE"
        Me.uteWINDREAM_AufrufEXE.Size = New System.Drawing.Size(871, 21)
        Me.uteWINDREAM_AufrufEXE.TabIndex = 12
        '
        'uchkWINDREAM
        '
        Me.uchkWINDREAM.Location = New System.Drawing.Point(11, 22)
        Me.uchkWINDREAM.Name = "uchkWINDREAM"
        Me.uchkWINDREAM.Size = New System.Drawing.Size(447, 20)
        Me.uchkWINDREAM.TabIndex = 11
        Me.uchkWINDREAM.Text = "Anschluss Archivsystem windream"
        '
        'UltraTabPageControl22
        '
        Me.UltraTabPageControl22.Controls.Add(Me.IBSLabel62)
        Me.UltraTabPageControl22.Controls.Add(Me.uteENAIO_Aufruf)
        Me.UltraTabPageControl22.Controls.Add(Me.uchkENAIO)
        Me.UltraTabPageControl22.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl22.Name = "UltraTabPageControl22"
        Me.UltraTabPageControl22.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel62
        '
        Me.IBSLabel62.AutoSize = True
        Me.IBSLabel62.iBSMerkmal01 = Nothing
        Me.IBSLabel62.iBSMerkmal02 = Nothing
        Me.IBSLabel62.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel62.Name = "IBSLabel62"
        Me.IBSLabel62.Size = New System.Drawing.Size(64, 13)
        Me.IBSLabel62.TabIndex = 18
        Me.IBSLabel62.Text = "Aufruf enaio"
        '
        'uteENAIO_Aufruf
        '
        Me.uteENAIO_Aufruf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteENAIO_Aufruf.iBSAutoSelect = False
        Me.uteENAIO_Aufruf.iBSFNr = 0
        Me.uteENAIO_Aufruf.iBSMerkmal01 = Nothing
        Me.uteENAIO_Aufruf.iBSMerkmal02 = Nothing
        Me.uteENAIO_Aufruf.iBSPruefStatus = Nothing
        Me.uteENAIO_Aufruf.iBSSMOD_ok = False
        Me.uteENAIO_Aufruf.Location = New System.Drawing.Point(11, 94)
        Me.uteENAIO_Aufruf.Name = "uteENAIO_Aufruf"
        Me.uteENAIO_Aufruf.Size = New System.Drawing.Size(871, 21)
        Me.uteENAIO_Aufruf.TabIndex = 17
        '
        'uchkENAIO
        '
        Me.uchkENAIO.Location = New System.Drawing.Point(11, 22)
        Me.uchkENAIO.Name = "uchkENAIO"
        Me.uchkENAIO.Size = New System.Drawing.Size(447, 20)
        Me.uchkENAIO.TabIndex = 16
        Me.uchkENAIO.Text = "Anschluss Archivsystem enaio"
        '
        'UltraTabPageControl27
        '
        Me.UltraTabPageControl27.Controls.Add(Me.IBSLabel126)
        Me.UltraTabPageControl27.Controls.Add(Me.uteDokuBit_ParameterAR)
        Me.UltraTabPageControl27.Controls.Add(Me.IBSLabel125)
        Me.UltraTabPageControl27.Controls.Add(Me.uteDokuBit_ParameterER)
        Me.UltraTabPageControl27.Controls.Add(Me.IBSLabel124)
        Me.UltraTabPageControl27.Controls.Add(Me.uteDokuBit_Aufruf)
        Me.UltraTabPageControl27.Controls.Add(Me.uchkDOKUBIT)
        Me.UltraTabPageControl27.Controls.Add(Me.uteDOKUBIT_Verzeichnis)
        Me.UltraTabPageControl27.Controls.Add(Me.IBSLabel110)
        Me.UltraTabPageControl27.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl27.Name = "UltraTabPageControl27"
        Me.UltraTabPageControl27.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel126
        '
        Me.IBSLabel126.AutoSize = True
        Me.IBSLabel126.iBSMerkmal01 = Nothing
        Me.IBSLabel126.iBSMerkmal02 = Nothing
        Me.IBSLabel126.Location = New System.Drawing.Point(11, 109)
        Me.IBSLabel126.Name = "IBSLabel126"
        Me.IBSLabel126.Size = New System.Drawing.Size(177, 13)
        Me.IBSLabel126.TabIndex = 60
        Me.IBSLabel126.Text = "Aufrufparameter Ausgangsrechnung"
        '
        'uteDokuBit_ParameterAR
        '
        Me.uteDokuBit_ParameterAR.iBSAutoSelect = True
        Me.uteDokuBit_ParameterAR.iBSFNr = 0
        Me.uteDokuBit_ParameterAR.iBSMerkmal01 = Nothing
        Me.uteDokuBit_ParameterAR.iBSMerkmal02 = Nothing
        Me.uteDokuBit_ParameterAR.iBSPruefStatus = Nothing
        Me.uteDokuBit_ParameterAR.iBSSMOD_ok = False
        Me.uteDokuBit_ParameterAR.Location = New System.Drawing.Point(205, 105)
    End Sub
End Class
