Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Dim ButtonLeft As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonLeft2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonLeft3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonLeft4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim ButtonLeft5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonLeft6 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")

        Me.GroupBox7.Controls.Add(Me.uteEloKundeEINRNG_Ordner_Id)
        Me.GroupBox7.Controls.Add(Me.IBSLabel42)
        Me.GroupBox7.Controls.Add(Me.IBSLabel43)
        Me.GroupBox7.Controls.Add(Me.uteEloKundeAUSRNG_Mask_Id)
        Me.GroupBox7.Controls.Add(Me.IBSLabel40)
        Me.GroupBox7.Controls.Add(Me.uteEloKundeAUSRNG_Ordner_Id)
        Me.GroupBox7.Controls.Add(Me.IBSLabel39)
        Me.GroupBox7.Controls.Add(Me.IBSLabel38)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 121)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(882, 133)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "ELO-Ordner und -Verschlagwortungsmasken"
        '
        'panEloRentezo
        '
        Me.panEloRentezo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panEloRentezo.Controls.Add(Me.uteEloKundeAUSRNG_FeldNameBelegNr)
        Me.panEloRentezo.Controls.Add(Me.uteEloKundeAUSRNG_FeldNameFirma)
        Me.panEloRentezo.Controls.Add(Me.IBSLabel171)
        Me.panEloRentezo.Controls.Add(Me.IBSLabel172)
        Me.panEloRentezo.Controls.Add(Me.uteEloKundeEINRNG_FeldNameBelegNr)
        Me.panEloRentezo.Controls.Add(Me.uteEloKundeEINRNG_FeldNameFirma)
        Me.panEloRentezo.Controls.Add(Me.IBSLabel170)
        Me.panEloRentezo.Controls.Add(Me.IBSLabel169)
        Me.panEloRentezo.Location = New System.Drawing.Point(467, 15)
        Me.panEloRentezo.Name = "panEloRentezo"
        Me.panEloRentezo.Size = New System.Drawing.Size(409, 65)
        Me.panEloRentezo.TabIndex = 2
        Me.panEloRentezo.Visible = False
        '
        'uteEloKundeAUSRNG_FeldNameBelegNr
        '
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.iBSAutoSelect = False
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.iBSFNr = 0
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.iBSMerkmal01 = Nothing
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.iBSMerkmal02 = Nothing
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.iBSPruefStatus = Nothing
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.iBSSMOD_ok = False
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.Location = New System.Drawing.Point(294, 36)
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.Name = "uteEloKundeAUSRNG_FeldNameBelegNr"
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.Size = New System.Drawing.Size(100, 21)
        Me.uteEloKundeAUSRNG_FeldNameBelegNr.TabIndex = 3
        '
        'uteEloKundeAUSRNG_FeldNameFirma
        '
        Me.uteEloKundeAUSRNG_FeldNameFirma.iBSAutoSelect = False
        Me.uteEloKundeAUSRNG_FeldNameFirma.iBSFNr = 0
        Me.uteEloKundeAUSRNG_FeldNameFirma.iBSMerkmal01 = Nothing
        Me.uteEloKundeAUSRNG_FeldNameFirma.iBSMerkmal02 = Nothing
        Me.uteEloKundeAUSRNG_FeldNameFirma.iBSPruefStatus = Nothing
        Me.uteEloKundeAUSRNG_FeldNameFirma.iBSSMOD_ok = False
        Me.uteEloKundeAUSRNG_FeldNameFirma.Location = New System.Drawing.Point(90, 36)
        Me.uteEloKundeAUSRNG_FeldNameFirma.Name = "uteEloKundeAUSRNG_FeldNameFirma"
        Me.uteEloKundeAUSRNG_FeldNameFirma.Size = New System.Drawing.Size(100, 21)
        Me.uteEloKundeAUSRNG_FeldNameFirma.TabIndex = 2
        '
        'IBSLabel171
        '
        Me.IBSLabel171.AutoSize = True
        Me.IBSLabel171.iBSMerkmal01 = Nothing
        Me.IBSLabel171.iBSMerkmal02 = Nothing
        Me.IBSLabel171.Location = New System.Drawing.Point(207, 40)
        Me.IBSLabel171.Name = "IBSLabel171"
        Me.IBSLabel171.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel171.TabIndex = 19
        Me.IBSLabel171.Text = "Feldname Beleg"
        '
        'IBSLabel172
        '
        Me.IBSLabel172.AutoSize = True
        Me.IBSLabel172.iBSMerkmal01 = Nothing
        Me.IBSLabel172.iBSMerkmal02 = Nothing
        Me.IBSLabel172.Location = New System.Drawing.Point(3, 40)
        Me.IBSLabel172.Name = "IBSLabel172"
        Me.IBSLabel172.Size = New System.Drawing.Size(81, 13)
        Me.IBSLabel172.TabIndex = 17
        Me.IBSLabel172.Text = "Feldname Firma"
        '
        'uteEloKundeEINRNG_FeldNameBelegNr
        '
        Me.uteEloKundeEINRNG_FeldNameBelegNr.iBSAutoSelect = False
        Me.uteEloKundeEINRNG_FeldNameBelegNr.iBSFNr = 0
        Me.uteEloKundeEINRNG_FeldNameBelegNr.iBSMerkmal01 = Nothing
        Me.uteEloKundeEINRNG_FeldNameBelegNr.iBSMerkmal02 = Nothing
        Me.uteEloKundeEINRNG_FeldNameBelegNr.iBSPruefStatus = Nothing
        Me.uteEloKundeEINRNG_FeldNameBelegNr.iBSSMOD_ok = False
        Me.uteEloKundeEINRNG_FeldNameBelegNr.Location = New System.Drawing.Point(294, 9)
        Me.uteEloKundeEINRNG_FeldNameBelegNr.Name = "uteEloKundeEINRNG_FeldNameBelegNr"
        Me.uteEloKundeEINRNG_FeldNameBelegNr.Size = New System.Drawing.Size(100, 21)
        Me.uteEloKundeEINRNG_FeldNameBelegNr.TabIndex = 1
        '
        'uteEloKundeEINRNG_FeldNameFirma
        '
        Me.uteEloKundeEINRNG_FeldNameFirma.iBSAutoSelect = False
        Me.uteEloKundeEINRNG_FeldNameFirma.iBSFNr = 0
        Me.uteEloKundeEINRNG_FeldNameFirma.iBSMerkmal01 = Nothing
        Me.uteEloKundeEINRNG_FeldNameFirma.iBSMerkmal02 = Nothing
        Me.uteEloKundeEINRNG_FeldNameFirma.iBSPruefStatus = Nothing
        Me.uteEloKundeEINRNG_FeldNameFirma.iBSSMOD_ok = False
        Me.uteEloKundeEINRNG_FeldNameFirma.Location = New System.Drawing.Point(90, 9)
        Me.uteEloKundeEINRNG_FeldNameFirma.Name = "uteEloKundeEINRNG_FeldNameFirma"
        Me.uteEloKundeEINRNG_FeldNameFirma.Size = New System.Drawing.Size(100, 21)
        Me.uteEloKundeEINRNG_FeldNameFirma.TabIndex = 0
        '
        'IBSLabel170
        '
        Me.IBSLabel170.AutoSize = True
        Me.IBSLabel170.iBSMerkmal01 = Nothing
        Me.IBSLabel170.iBSMerkmal02 = Nothing
        Me.IBSLabel170.Location = New System.Drawing.Point(207, 13)
        Me.IBSLabel170.Name = "IBSLabel170"
        Me.IBSLabel170.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel170.TabIndex = 15
        Me.IBSLabel170.Text = "Feldname Beleg"
        '
        'IBSLabel169
        '
        Me.IBSLabel169.AutoSize = True
        Me.IBSLabel169.iBSMerkmal01 = Nothing
        Me.IBSLabel169.iBSMerkmal02 = Nothing
        Me.IBSLabel169.Location = New System.Drawing.Point(3, 13)
        Me.IBSLabel169.Name = "IBSLabel169"
        Me.IBSLabel169.Size = New System.Drawing.Size(81, 13)
        Me.IBSLabel169.TabIndex = 13
        Me.IBSLabel169.Text = "Feldname Firma"
        '
        'panEloSoldevel
        '
        Me.panEloSoldevel.Controls.Add(Me.uteEloKundeLAGER_AB_Ordner_Id)
        Me.panEloSoldevel.Controls.Add(Me.uteEloKundeLAGER_AB_Mask_Id)
        Me.panEloSoldevel.Controls.Add(Me.IBSLabel46)
        Me.panEloSoldevel.Controls.Add(Me.IBSLabel44)
        Me.panEloSoldevel.Controls.Add(Me.IBSLabel45)
        Me.panEloSoldevel.Location = New System.Drawing.Point(8, 78)
        Me.panEloSoldevel.Name = "panEloSoldevel"
        Me.panEloSoldevel.Size = New System.Drawing.Size(453, 30)
        Me.panEloSoldevel.TabIndex = 17
        '
        'uteEloKundeLAGER_AB_Ordner_Id
        '
        Me.uteEloKundeLAGER_AB_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloKundeLAGER_AB_Ordner_Id.iBSAutoSelect = False
        Me.uteEloKundeLAGER_AB_Ordner_Id.iBSFNr = 0
        Me.uteEloKundeLAGER_AB_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloKundeLAGER_AB_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloKundeLAGER_AB_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloKundeLAGER_AB_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloKundeLAGER_AB_Ordner_Id.Location = New System.Drawing.Point(199, 3)
        Me.uteEloKundeLAGER_AB_Ordner_Id.Name = "uteEloKundeLAGER_AB_Ordner_Id"
        Me.uteEloKundeLAGER_AB_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloKundeLAGER_AB_Ordner_Id.TabIndex = 0
        '
        'uteEloKundeLAGER_AB_Mask_Id
        '
        Me.uteEloKundeLAGER_AB_Mask_Id.iBSAutoSelect = False
        Me.uteEloKundeLAGER_AB_Mask_Id.iBSFNr = 0
        Me.uteEloKundeLAGER_AB_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloKundeLAGER_AB_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloKundeLAGER_AB_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloKundeLAGER_AB_Mask_Id.iBSSMOD_ok = False
        Me.uteEloKundeLAGER_AB_Mask_Id.Location = New System.Drawing.Point(351, 3)
        Me.uteEloKundeLAGER_AB_Mask_Id.Name = "uteEloKundeLAGER_AB_Mask_Id"
        Me.uteEloKundeLAGER_AB_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloKundeLAGER_AB_Mask_Id.TabIndex = 1
        '
        'IBSLabel46
        '
        Me.IBSLabel46.AutoSize = True
        Me.IBSLabel46.iBSMerkmal01 = Nothing
        Me.IBSLabel46.iBSMerkmal02 = Nothing
        Me.IBSLabel46.Location = New System.Drawing.Point(14, 7)
        Me.IBSLabel46.Name = "IBSLabel46"
        Me.IBSLabel46.Size = New System.Drawing.Size(76, 13)
        Me.IBSLabel46.TabIndex = 13
        Me.IBSLabel46.Text = "Lagerabgänge"
        '
        'IBSLabel44
        '
        Me.IBSLabel44.AutoSize = True
        Me.IBSLabel44.iBSMerkmal01 = Nothing
        Me.IBSLabel44.iBSMerkmal02 = Nothing
        Me.IBSLabel44.Location = New System.Drawing.Point(297, 7)
        Me.IBSLabel44.Name = "IBSLabel44"
        Me.IBSLabel44.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel44.TabIndex = 16
        Me.IBSLabel44.Text = "Mask_Id"
        '
        'IBSLabel45
        '
        Me.IBSLabel45.AutoSize = True
        Me.IBSLabel45.iBSMerkmal01 = Nothing
        Me.IBSLabel45.iBSMerkmal02 = Nothing
        Me.IBSLabel45.Location = New System.Drawing.Point(142, 7)
        Me.IBSLabel45.Name = "IBSLabel45"
        Me.IBSLabel45.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel45.TabIndex = 15
        Me.IBSLabel45.Text = "Ordner-Id"
        '
        'uteEloKundeEINRNG_Mask_Id
        '
        Me.uteEloKundeEINRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloKundeEINRNG_Mask_Id.iBSFNr = 0
        Me.uteEloKundeEINRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloKundeEINRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloKundeEINRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloKundeEINRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloKundeEINRNG_Mask_Id.Location = New System.Drawing.Point(359, 24)
        Me.uteEloKundeEINRNG_Mask_Id.Name = "uteEloKundeEINRNG_Mask_Id"
        Me.uteEloKundeEINRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloKundeEINRNG_Mask_Id.TabIndex = 1
        '
        'IBSLabel41
        '
        Me.IBSLabel41.AutoSize = True
        Me.IBSLabel41.iBSMerkmal01 = Nothing
        Me.IBSLabel41.iBSMerkmal02 = Nothing
        Me.IBSLabel41.Location = New System.Drawing.Point(305, 28)
        Me.IBSLabel41.Name = "IBSLabel41"
        Me.IBSLabel41.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel41.TabIndex = 11
        Me.IBSLabel41.Text = "Mask_Id"
        '
        'uteEloKundeEINRNG_Ordner_Id
        '
        Me.uteEloKundeEINRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloKundeEINRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloKundeEINRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloKundeEINRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloKundeEINRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloKundeEINRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloKundeEINRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloKundeEINRNG_Ordner_Id.Location = New System.Drawing.Point(207, 24)
        Me.uteEloKundeEINRNG_Ordner_Id.Name = "uteEloKundeEINRNG_Ordner_Id"
        Me.uteEloKundeEINRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloKundeEINRNG_Ordner_Id.TabIndex = 0
        '
        'IBSLabel42
        '
        Me.IBSLabel42.AutoSize = True
        Me.IBSLabel42.iBSMerkmal01 = Nothing
        Me.IBSLabel42.iBSMerkmal02 = Nothing
        Me.IBSLabel42.Location = New System.Drawing.Point(150, 28)
        Me.IBSLabel42.Name = "IBSLabel42"
        Me.IBSLabel42.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel42.TabIndex = 9
        Me.IBSLabel42.Text = "Ordner-Id"
        '
        'IBSLabel43
        '
        Me.IBSLabel43.AutoSize = True
        Me.IBSLabel43.iBSMerkmal01 = Nothing
        Me.IBSLabel43.iBSMerkmal02 = Nothing
        Me.IBSLabel43.Location = New System.Drawing.Point(22, 28)
        Me.IBSLabel43.Name = "IBSLabel43"
        Me.IBSLabel43.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel43.TabIndex = 8
        Me.IBSLabel43.Text = "Eingangsrechnungen"
        '
        'uteEloKundeAUSRNG_Mask_Id
        '
        Me.uteEloKundeAUSRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloKundeAUSRNG_Mask_Id.iBSFNr = 0
        Me.uteEloKundeAUSRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloKundeAUSRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloKundeAUSRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloKundeAUSRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloKundeAUSRNG_Mask_Id.Location = New System.Drawing.Point(359, 51)
        Me.uteEloKundeAUSRNG_Mask_Id.Name = "uteEloKundeAUSRNG_Mask_Id"
        Me.uteEloKundeAUSRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloKundeAUSRNG_Mask_Id.TabIndex = 4
        '
        'IBSLabel40
        '
        Me.IBSLabel40.AutoSize = True
        Me.IBSLabel40.iBSMerkmal01 = Nothing
        Me.IBSLabel40.iBSMerkmal02 = Nothing
        Me.IBSLabel40.Location = New System.Drawing.Point(305, 55)
        Me.IBSLabel40.Name = "IBSLabel40"
        Me.IBSLabel40.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel40.TabIndex = 6
        Me.IBSLabel40.Text = "Mask_Id"
        '
        'uteEloKundeAUSRNG_Ordner_Id
        '
        Me.uteEloKundeAUSRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloKundeAUSRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloKundeAUSRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloKundeAUSRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloKundeAUSRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloKundeAUSRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloKundeAUSRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloKundeAUSRNG_Ordner_Id.Location = New System.Drawing.Point(207, 51)
        Me.uteEloKundeAUSRNG_Ordner_Id.Name = "uteEloKundeAUSRNG_Ordner_Id"
        Me.uteEloKundeAUSRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloKundeAUSRNG_Ordner_Id.TabIndex = 3
        '
        'IBSLabel39
        '
        Me.IBSLabel39.AutoSize = True
        Me.IBSLabel39.iBSMerkmal01 = Nothing
        Me.IBSLabel39.iBSMerkmal02 = Nothing
        Me.IBSLabel39.Location = New System.Drawing.Point(150, 55)
        Me.IBSLabel39.Name = "IBSLabel39"
        Me.IBSLabel39.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel39.TabIndex = 4
        Me.IBSLabel39.Text = "Ordner-Id"
        '
        'IBSLabel38
        '
        Me.IBSLabel38.AutoSize = True
        Me.IBSLabel38.iBSMerkmal01 = Nothing
        Me.IBSLabel38.iBSMerkmal02 = Nothing
        Me.IBSLabel38.Location = New System.Drawing.Point(22, 55)
        Me.IBSLabel38.Name = "IBSLabel38"
        Me.IBSLabel38.Size = New System.Drawing.Size(111, 13)
        Me.IBSLabel38.TabIndex = 3
        Me.IBSLabel38.Text = "Ausgangsrechnungen"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.uteEloKundeAusgabeVerzeichnis)
        Me.GroupBox6.Controls.Add(Me.IBSLabel37)
        Me.GroupBox6.Controls.Add(Me.uteEloKundeFirmen)
        Me.GroupBox6.Controls.Add(Me.IBSLabel36)
        Me.GroupBox6.Controls.Add(Me.IBSLabel35)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(882, 112)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Vorgaben für die Matchingdaten"
        '
        'uteEloKundeAusgabeVerzeichnis
        '
        Me.uteEloKundeAusgabeVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance.Image = My.Resources.Resources.srch_16
        ButtonLeft.Appearance = Appearance
        ButtonLeft.Key = "PFAD"
        ButtonLeft2.Key = "VERSION"
        ButtonLeft2.Text = "Elster-Version"
        ButtonLeft2.Visible = False
        Me.uteEloKundeAusgabeVerzeichnis.ButtonsRight.Add(ButtonLeft)
        Me.uteEloKundeAusgabeVerzeichnis.ButtonsRight.Add(ButtonLeft2)
        Me.uteEloKundeAusgabeVerzeichnis.iBSAutoSelect = True
        Me.uteEloKundeAusgabeVerzeichnis.iBSFNr = 0
        Me.uteEloKundeAusgabeVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteEloKundeAusgabeVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteEloKundeAusgabeVerzeichnis.iBSPruefStatus = Nothing
        Me.uteEloKundeAusgabeVerzeichnis.iBSSMOD_ok = False
        Me.uteEloKundeAusgabeVerzeichnis.Location = New System.Drawing.Point(130, 23)
        Me.uteEloKundeAusgabeVerzeichnis.MaxLength = 256
        Me.uteEloKundeAusgabeVerzeichnis.Name = "uteEloKundeAusgabeVerzeichnis"
        Me.uteEloKundeAusgabeVerzeichnis.ShowOverflowIndicator = True
        Me.uteEloKundeAusgabeVerzeichnis.Size = New System.Drawing.Size(746, 21)
        Me.uteEloKundeAusgabeVerzeichnis.TabIndex = 5
        '
        'IBSLabel37
        '
        Me.IBSLabel37.AutoSize = True
        Me.IBSLabel37.iBSMerkmal01 = Nothing
        Me.IBSLabel37.iBSMerkmal02 = Nothing
        Me.IBSLabel37.Location = New System.Drawing.Point(127, 74)
        Me.IBSLabel37.Name = "IBSLabel37"
        Me.IBSLabel37.Size = New System.Drawing.Size(312, 13)
        Me.IBSLabel37.TabIndex = 4
        Me.IBSLabel37.Text = "(Die Firmennummern müssen mit dem Zeichen ! getrennt werden)"
        '
        'uteEloKundeFirmen
        '
        Me.uteEloKundeFirmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloKundeFirmen.iBSAutoSelect = True
        Me.uteEloKundeFirmen.iBSFNr = 0
        Me.uteEloKundeFirmen.iBSMerkmal01 = Nothing
        Me.uteEloKundeFirmen.iBSMerkmal02 = Nothing
        Me.uteEloKundeFirmen.iBSPruefStatus = Nothing
        Me.uteEloKundeFirmen.iBSSMOD_ok = False
        Me.uteEloKundeFirmen.Location = New System.Drawing.Point(130, 50)
        Me.uteEloKundeFirmen.Name = "uteEloKundeFirmen"
        Me.uteEloKundeFirmen.Size = New System.Drawing.Size(746, 21)
        Me.uteEloKundeFirmen.TabIndex = 3
        '
        'IBSLabel36
        '
        Me.IBSLabel36.AutoSize = True
        Me.IBSLabel36.iBSMerkmal01 = Nothing
        Me.IBSLabel36.iBSMerkmal02 = Nothing
        Me.IBSLabel36.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel36.Name = "IBSLabel36"
        Me.IBSLabel36.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel36.TabIndex = 2
        Me.IBSLabel36.Text = "Firmen"
        '
        'IBSLabel35
        '
        Me.IBSLabel35.AutoSize = True
        Me.IBSLabel35.iBSMerkmal01 = Nothing
        Me.IBSLabel35.iBSMerkmal02 = Nothing
        Me.IBSLabel35.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel35.Name = "IBSLabel35"
        Me.IBSLabel35.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel35.TabIndex = 0
        Me.IBSLabel35.Text = "Ausgabeverzeichnis"
        '
        'UltraTabPageControl23
        '
        Me.UltraTabPageControl23.Controls.Add(Me.GroupBox24)
        Me.UltraTabPageControl23.Controls.Add(Me.GroupBox15)
        Me.UltraTabPageControl23.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl23.Name = "UltraTabPageControl23"
        Me.UltraTabPageControl23.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox24
        '
        Me.GroupBox24.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox24.Controls.Add(Me.IBSLabel135)
        Me.GroupBox24.Controls.Add(Me.uteEloDuSEINRNG_Mask_Id)
        Me.GroupBox24.Controls.Add(Me.IBSLabel136)
        Me.GroupBox24.Controls.Add(Me.uteEloDuSEINRNG_Ordner_Id)
        Me.GroupBox24.Controls.Add(Me.IBSLabel137)
        Me.GroupBox24.Location = New System.Drawing.Point(3, 121)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(882, 604)
        Me.GroupBox24.TabIndex = 17
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "GroupBox24"
        '
        'IBSLabel135
        '
        Me.IBSLabel135.AutoSize = True
        Me.IBSLabel135.iBSMerkmal01 = Nothing
        Me.IBSLabel135.iBSMerkmal02 = Nothing
        Me.IBSLabel135.Location = New System.Drawing.Point(22, 41)
        Me.IBSLabel135.Name = "IBSLabel135"
        Me.IBSLabel135.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel135.TabIndex = 41
        Me.IBSLabel135.Text = "Eingangsrechnungen"
        '
        'uteEloDuSEINRNG_Mask_Id
        '
        Me.uteEloDuSEINRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloDuSEINRNG_Mask_Id.iBSFNr = 0
        Me.uteEloDuSEINRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloDuSEINRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloDuSEINRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloDuSEINRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloDuSEINRNG_Mask_Id.Location = New System.Drawing.Point(375, 37)
        Me.uteEloDuSEINRNG_Mask_Id.Name = "uteEloDuSEINRNG_Mask_Id"
        Me.uteEloDuSEINRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloDuSEINRNG_Mask_Id.TabIndex = 38
        '
        'IBSLabel136
        '
        Me.IBSLabel136.AutoSize = True
        Me.IBSLabel136.iBSMerkmal01 = Nothing
        Me.IBSLabel136.iBSMerkmal02 = Nothing
        Me.IBSLabel136.Location = New System.Drawing.Point(321, 41)
        Me.IBSLabel136.Name = "IBSLabel136"
        Me.IBSLabel136.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel136.TabIndex = 40
        Me.IBSLabel136.Text = "Mask_Id"
        '
        'uteEloDuSEINRNG_Ordner_Id
        '
        Appearance2.BackColor = System.Drawing.Color.Red
        Me.uteEloDuSEINRNG_Ordner_Id.Appearance = Appearance2
        Me.uteEloDuSEINRNG_Ordner_Id.BackColor = System.Drawing.Color.Red
        Me.uteEloDuSEINRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloDuSEINRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloDuSEINRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloDuSEINRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloDuSEINRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloDuSEINRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloDuSEINRNG_Ordner_Id.Location = New System.Drawing.Point(207, 37)
        Me.uteEloDuSEINRNG_Ordner_Id.Name = "uteEloDuSEINRNG_Ordner_Id"
        Me.uteEloDuSEINRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloDuSEINRNG_Ordner_Id.TabIndex = 37
        Me.uteEloDuSEINRNG_Ordner_Id.Visible = False
        '
        'IBSLabel137
        '
        Me.IBSLabel137.AutoSize = True
        Me.IBSLabel137.iBSMerkmal01 = Nothing
        Me.IBSLabel137.iBSMerkmal02 = Nothing
        Me.IBSLabel137.Location = New System.Drawing.Point(150, 41)
        Me.IBSLabel137.Name = "IBSLabel137"
        Me.IBSLabel137.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel137.TabIndex = 39
        Me.IBSLabel137.Text = "Ordner-Id"
        Me.IBSLabel137.Visible = False
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.uteEloVelreNixAusgabeVerzeichnis)
        Me.GroupBox15.Controls.Add(Me.IBSLabel83)
        Me.GroupBox15.Controls.Add(Me.uteEloVelreNixFirmen)
        Me.GroupBox15.Controls.Add(Me.IBSLabel84)
        Me.GroupBox15.Controls.Add(Me.IBSLabel85)
        Me.GroupBox15.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(882, 112)
        Me.GroupBox15.TabIndex = 16
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Vorgaben für die Matchingdaten"
        '
        'uteEloVelreNixAusgabeVerzeichnis
        '
        Me.uteEloVelreNixAusgabeVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = My.Resources.Resources.srch_16
        ButtonLeft3.Appearance = Appearance3
        ButtonLeft3.Key = "PFAD"
        ButtonLeft4.Key = "VERSION"
        ButtonLeft4.Text = "Elster-Version"
        ButtonLeft4.Visible = False
        Me.uteEloVelreNixAusgabeVerzeichnis.ButtonsRight.Add(ButtonLeft3)
        Me.uteEloVelreNixAusgabeVerzeichnis.ButtonsRight.Add(ButtonLeft4)
        Me.uteEloVelreNixAusgabeVerzeichnis.iBSAutoSelect = True
        Me.uteEloVelreNixAusgabeVerzeichnis.iBSFNr = 0
        Me.uteEloVelreNixAusgabeVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteEloVelreNixAusgabeVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteEloVelreNixAusgabeVerzeichnis.iBSPruefStatus = Nothing
        Me.uteEloVelreNixAusgabeVerzeichnis.iBSSMOD_ok = False
        Me.uteEloVelreNixAusgabeVerzeichnis.Location = New System.Drawing.Point(130, 23)
        Me.uteEloVelreNixAusgabeVerzeichnis.MaxLength = 256
        Me.uteEloVelreNixAusgabeVerzeichnis.Name = "uteEloVelreNixAusgabeVerzeichnis"
        Me.uteEloVelreNixAusgabeVerzeichnis.ShowOverflowIndicator = True
        Me.uteEloVelreNixAusgabeVerzeichnis.Size = New System.Drawing.Size(746, 21)
        Me.uteEloVelreNixAusgabeVerzeichnis.TabIndex = 5
        '
        'IBSLabel83
        '
        Me.IBSLabel83.AutoSize = True
        Me.IBSLabel83.iBSMerkmal01 = Nothing
        Me.IBSLabel83.iBSMerkmal02 = Nothing
        Me.IBSLabel83.Location = New System.Drawing.Point(127, 74)
        Me.IBSLabel83.Name = "IBSLabel83"
        Me.IBSLabel83.Size = New System.Drawing.Size(312, 13)
        Me.IBSLabel83.TabIndex = 4
        Me.IBSLabel83.Text = "(Die Firmennummern müssen mit dem Zeichen ! getrennt werden)"
        '
        'uteEloVelreNixFirmen
        '
        Me.uteEloVelreNixFirmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloVelreNixFirmen.iBSAutoSelect = True
        Me.uteEloVelreNixFirmen.iBSFNr = 0
        Me.uteEloVelreNixFirmen.iBSMerkmal01 = Nothing
        Me.uteEloVelreNixFirmen.iBSMerkmal02 = Nothing
        Me.uteEloVelreNixFirmen.iBSPruefStatus = Nothing
        Me.uteEloVelreNixFirmen.iBSSMOD_ok = False
        Me.uteEloVelreNixFirmen.Location = New System.Drawing.Point(130, 50)
        Me.uteEloVelreNixFirmen.Name = "uteEloVelreNixFirmen"
        Me.uteEloVelreNixFirmen.Size = New System.Drawing.Size(746, 21)
        Me.uteEloVelreNixFirmen.TabIndex = 3
        '
        'IBSLabel84
        '
        Me.IBSLabel84.AutoSize = True
        Me.IBSLabel84.iBSMerkmal01 = Nothing
        Me.IBSLabel84.iBSMerkmal02 = Nothing
        Me.IBSLabel84.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel84.Name = "IBSLabel84"
        Me.IBSLabel84.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel84.TabIndex = 2
        Me.IBSLabel84.Text = "Firmen"
        '
        'IBSLabel85
        '
        Me.IBSLabel85.AutoSize = True
        Me.IBSLabel85.iBSMerkmal01 = Nothing
        Me.IBSLabel85.iBSMerkmal02 = Nothing
        Me.IBSLabel85.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel85.Name = "IBSLabel85"
        Me.IBSLabel85.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel85.TabIndex = 0
        Me.IBSLabel85.Text = "Ausgabeverzeichnis"
        '
        'UltraTabPageControl30
        '
        Me.UltraTabPageControl30.Controls.Add(Me.GroupBox29)
        Me.UltraTabPageControl30.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl30.Name = "UltraTabPageControl30"
        Me.UltraTabPageControl30.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox29
        '
        Me.GroupBox29.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox29.Controls.Add(Me.uteEloHLTAusgabeVerzeichnis)
        Me.GroupBox29.Controls.Add(Me.IBSLabel161)
        Me.GroupBox29.Controls.Add(Me.uteEloHLTFirmen)
        Me.GroupBox29.Controls.Add(Me.IBSLabel162)
        Me.GroupBox29.Controls.Add(Me.IBSLabel163)
        Me.GroupBox29.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(891, 112)
        Me.GroupBox29.TabIndex = 16
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "Vorgaben für die Matchingdaten"
        '
        'uteEloHLTAusgabeVerzeichnis
        '
        Me.uteEloHLTAusgabeVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = My.Resources.Resources.srch_16
        ButtonLeft5.Appearance = Appearance4
        ButtonLeft5.Key = "PFAD"
        ButtonLeft6.Key = "VERSION"
        ButtonLeft6.Text = "Elster-Version"
        ButtonLeft6.Visible = False
        Me.uteEloHLTAusgabeVerzeichnis.ButtonsRight.Add(ButtonLeft5)
        Me.uteEloHLTAusgabeVerzeichnis.ButtonsRight.Add(ButtonLeft6)
        Me.uteEloHLTAusgabeVerzeichnis.iBSAutoSelect = True
        Me.uteEloHLTAusgabeVerzeichnis.iBSFNr = 0
        Me.uteEloHLTAusgabeVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteEloHLTAusgabeVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteEloHLTAusgabeVerzeichnis.iBSPruefStatus = Nothing
        Me.uteEloHLTAusgabeVerzeichnis.iBSSMOD_ok = False
        Me.uteEloHLTAusgabeVerzeichnis.Location = New System.Drawing.Point(130, 23)
        Me.uteEloHLTAusgabeVerzeichnis.MaxLength = 256
        Me.uteEloHLTAusgabeVerzeichnis.Name = "uteEloHLTAusgabeVerzeichnis"
        Me.uteEloHLTAusgabeVerzeichnis.ShowOverflowIndicator = True
        Me.uteEloHLTAusgabeVerzeichnis.Size = New System.Drawing.Size(755, 21)
        Me.uteEloHLTAusgabeVerzeichnis.TabIndex = 0
        '
        'IBSLabel161
        '
        Me.IBSLabel161.AutoSize = True
        Me.IBSLabel161.iBSMerkmal01 = Nothing
        Me.IBSLabel161.iBSMerkmal02 = Nothing
        Me.IBSLabel161.Location = New System.Drawing.Point(127, 74)
        Me.IBSLabel161.Name = "IBSLabel161"
        Me.IBSLabel161.Size = New System.Drawing.Size(312, 13)
        Me.IBSLabel161.TabIndex = 2
        Me.IBSLabel161.Text = "(Die Firmennummern müssen mit dem Zeichen ! getrennt werden)"
        '
        'uteEloHLTFirmen
        '
        Me.uteEloHLTFirmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloHLTFirmen.iBSAutoSelect = True
        Me.uteEloHLTFirmen.iBSFNr = 0
        Me.uteEloHLTFirmen.iBSMerkmal01 = Nothing
        Me.uteEloHLTFirmen.iBSMerkmal02 = Nothing
        Me.uteEloHLTFirmen.iBSPruefStatus = Nothing
        Me.uteEloHLTFirmen.iBSSMOD_ok = False
        Me.uteEloHLTFirmen.Location = New System.Drawing.Point(130, 50)
        Me.uteEloHLTFirmen.Name = "uteEloHLTFirmen"
        Me.uteEloHLTFirmen.Size = New System.Drawing.Size(755, 21)
        Me.uteEloHLTFirmen.TabIndex = 1
        '
        'IBSLabel162
        '
        Me.IBSLabel162.AutoSize = True
        Me.IBSLabel162.iBSMerkmal01 = Nothing
        Me.IBSLabel162.iBSMerkmal02 = Nothing
        Me.IBSLabel162.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel162.Name = "IBSLabel162"
        Me.IBSLabel162.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel162.TabIndex = 2
        Me.IBSLabel162.Text = "Firmen"
        '
        'IBSLabel163
        '
        Me.IBSLabel163.AutoSize = True
        Me.IBSLabel163.iBSMerkmal01 = Nothing
        Me.IBSLabel163.iBSMerkmal02 = Nothing
        Me.IBSLabel163.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel163.Name = "IBSLabel163"
        Me.IBSLabel163.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel163.TabIndex = 0
        Me.IBSLabel163.Text = "Ausgabeverzeichnis"
        '
        'UltraTabPageControl19
        '
        Me.UltraTabPageControl19.Controls.Add(Me.GroupBox10)
        Me.UltraTabPageControl19.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl19.Name = "UltraTabPageControl19"
        Me.UltraTabPageControl19.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox10
        '
        Me.GroupBox10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoSW_Mask_Id)
        Me.GroupBox10.Controls.Add(Me.IBSLabel160)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoFeld_DKSuche)
        Me.GroupBox10.Controls.Add(Me.IBSLabel138)
        Me.GroupBox10.Controls.Add(Me.GroupBox13)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoTGA_Mask_Id)
        Me.GroupBox10.Controls.Add(Me.IBSLabel73)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoVerzeichnisER)
        Me.GroupBox10.Controls.Add(Me.IBSLabel72)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoSAMMEL_Ordner_Id)
        Me.GroupBox10.Controls.Add(Me.IBSLabel71)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoKRED_Ordner_Id)
        Me.GroupBox10.Controls.Add(Me.IBSLabel59)
        Me.GroupBox10.Controls.Add(Me.uteEloPrivitoDEB_Ordner_Id)
        Me.GroupBox10.Controls.Add(Me.IBSLabel58)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(879, 722)
        Me.GroupBox10.TabIndex = 15
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Ordner"
        '
        'uteEloPrivitoSW_Mask_Id
        '
        Me.uteEloPrivitoSW_Mask_Id.iBSAutoSelect = False
        Me.uteEloPrivitoSW_Mask_Id.iBSFNr = 0
        Me.uteEloPrivitoSW_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoSW_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoSW_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloPrivitoSW_Mask_Id.iBSSMOD_ok = False
        Me.uteEloPrivitoSW_Mask_Id.Location = New System.Drawing.Point(152, 158)
        Me.uteEloPrivitoSW_Mask_Id.Name = "uteEloPrivitoSW_Mask_Id"
        Me.uteEloPrivitoSW_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloPrivitoSW_Mask_Id.TabIndex = 24
        '
        'IBSLabel160
        '
        Me.IBSLabel160.AutoSize = True
        Me.IBSLabel160.iBSMerkmal01 = Nothing
        Me.IBSLabel160.iBSMerkmal02 = Nothing
        Me.IBSLabel160.Location = New System.Drawing.Point(20, 162)
        Me.IBSLabel160.Name = "IBSLabel160"
        Me.IBSLabel160.Size = New System.Drawing.Size(117, 13)
        Me.IBSLabel160.TabIndex = 25
        Me.IBSLabel160.Text = "Mask-Id Schriftwechsel"
        '
        'uteEloPrivitoFeld_DKSuche
        '
        Me.uteEloPrivitoFeld_DKSuche.iBSAutoSelect = False
        Me.uteEloPrivitoFeld_DKSuche.iBSFNr = 0
        Me.uteEloPrivitoFeld_DKSuche.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoFeld_DKSuche.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoFeld_DKSuche.iBSPruefStatus = Nothing
        Me.uteEloPrivitoFeld_DKSuche.iBSSMOD_ok = False
        Me.uteEloPrivitoFeld_DKSuche.Location = New System.Drawing.Point(346, 93)
        Me.uteEloPrivitoFeld_DKSuche.Name = "uteEloPrivitoFeld_DKSuche"
        Me.uteEloPrivitoFeld_DKSuche.Size = New System.Drawing.Size(82, 21)
        Me.uteEloPrivitoFeld_DKSuche.TabIndex = 23
        '
        'IBSLabel138
        '
        Me.IBSLabel138.AutoSize = True
        Me.IBSLabel138.iBSMerkmal01 = Nothing
        Me.IBSLabel138.iBSMerkmal02 = Nothing
        Me.IBSLabel138.Location = New System.Drawing.Point(20, 97)
        Me.IBSLabel138.Name = "IBSLabel138"
        Me.IBSLabel138.Size = New System.Drawing.Size(202, 13)
        Me.IBSLabel138.TabIndex = 22
        Me.IBSLabel138.Text = "Feldname für Debitoren-/Kreditorensuche"
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.uneEloPrivitoStempelBezahltY)
        Me.GroupBox13.Controls.Add(Me.uneEloPrivitoStempelBezahltX)
        Me.GroupBox13.Controls.Add(Me.IBSLabel75)
        Me.GroupBox13.Controls.Add(Me.IBSLabel76)
        Me.GroupBox13.Controls.Add(Me.IBSLabel77)
        Me.GroupBox13.Controls.Add(Me.uteEloPrivitoStempelBezahlt)
        Me.GroupBox13.Controls.Add(Me.IBSLabel78)
        Me.GroupBox13.Location = New System.Drawing.Point(23, 323)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(829, 258)
        Me.GroupBox13.TabIndex = 21
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "ELO-Textstempel"
        '
        'uneEloPrivitoStempelBezahltY
        '
        Me.uneEloPrivitoStempelBezahltY.FormatString = "0"
        Me.uneEloPrivitoStempelBezahltY.iBSAutoSelect = False
        Me.uneEloPrivitoStempelBezahltY.iBSFNr = 0
        Me.uneEloPrivitoStempelBezahltY.iBSMerkmal01 = Nothing
        Me.uneEloPrivitoStempelBezahltY.iBSMerkmal02 = Nothing
        Me.uneEloPrivitoStempelBezahltY.iBSPruefStatus = Nothing
        Me.uneEloPrivitoStempelBezahltY.iBSSMOD_ok = False
        Me.uneEloPrivitoStempelBezahltY.Location = New System.Drawing.Point(391, 26)
        Me.uneEloPrivitoStempelBezahltY.MaskInput = "nnnn"
        Me.uneEloPrivitoStempelBezahltY.MaxValue = 9999
        Me.uneEloPrivitoStempelBezahltY.MinValue = 0
        Me.uneEloPrivitoStempelBezahltY.Name = "uneEloPrivitoStempelBezahltY"
        Me.uneEloPrivitoStempelBezahltY.Nullable = True
        Me.uneEloPrivitoStempelBezahltY.Size = New System.Drawing.Size(50, 21)
        Me.uneEloPrivitoStempelBezahltY.TabIndex = 15
        '
        'uneEloPrivitoStempelBezahltX
        '
        Me.uneEloPrivitoStempelBezahltX.FormatString = "0"
        Me.uneEloPrivitoStempelBezahltX.iBSAutoSelect = False
        Me.uneEloPrivitoStempelBezahltX.iBSFNr = 0
        Me.uneEloPrivitoStempelBezahltX.iBSMerkmal01 = Nothing
        Me.uneEloPrivitoStempelBezahltX.iBSMerkmal02 = Nothing
        Me.uneEloPrivitoStempelBezahltX.iBSPruefStatus = Nothing
        Me.uneEloPrivitoStempelBezahltX.iBSSMOD_ok = False
        Me.uneEloPrivitoStempelBezahltX.Location = New System.Drawing.Point(308, 26)
        Me.uneEloPrivitoStempelBezahltX.MaskInput = "nnnn"
        Me.uneEloPrivitoStempelBezahltX.MaxValue = 9999
        Me.uneEloPrivitoStempelBezahltX.MinValue = 0
        Me.uneEloPrivitoStempelBezahltX.Name = "uneEloPrivitoStempelBezahltX"
        Me.uneEloPrivitoStempelBezahltX.Nullable = True
        Me.uneEloPrivitoStempelBezahltX.Size = New System.Drawing.Size(50, 21)
        Me.uneEloPrivitoStempelBezahltX.TabIndex = 14
        '
        'IBSLabel75
        '
        Me.IBSLabel75.AutoSize = True
        Me.IBSLabel75.iBSMerkmal01 = Nothing
        Me.IBSLabel75.iBSMerkmal02 = Nothing
        Me.IBSLabel75.Location = New System.Drawing.Point(389, 0)
        Me.IBSLabel75.Name = "IBSLabel75"
        Me.IBSLabel75.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel75.TabIndex = 13
        Me.IBSLabel75.Text = "y-Position"
        '
        'IBSLabel76
        '
        Me.IBSLabel76.AutoSize = True
        Me.IBSLabel76.iBSMerkmal01 = Nothing
        Me.IBSLabel76.iBSMerkmal02 = Nothing
        Me.IBSLabel76.Location = New System.Drawing.Point(305, 0)
        Me.IBSLabel76.Name = "IBSLabel76"
        Me.IBSLabel76.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel76.TabIndex = 12
        Me.IBSLabel76.Text = "x-Position"
        '
        'IBSLabel77
        '
        Me.IBSLabel77.AutoSize = True
        Me.IBSLabel77.iBSMerkmal01 = Nothing
        Me.IBSLabel77.iBSMerkmal02 = Nothing
        Me.IBSLabel77.Location = New System.Drawing.Point(150, 0)
        Me.IBSLabel77.Name = "IBSLabel77"
        Me.IBSLabel77.Size = New System.Drawing.Size(71, 13)
        Me.IBSLabel77.TabIndex = 11
        Me.IBSLabel77.Text = "Stempelname"
        '
        'uteEloPrivitoStempelBezahlt
        '
        Me.uteEloPrivitoStempelBezahlt.iBSAutoSelect = False
        Me.uteEloPrivitoStempelBezahlt.iBSFNr = 0
        Me.uteEloPrivitoStempelBezahlt.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoStempelBezahlt.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoStempelBezahlt.iBSPruefStatus = Nothing
        Me.uteEloPrivitoStempelBezahlt.iBSSMOD_ok = False
        Me.uteEloPrivitoStempelBezahlt.Location = New System.Drawing.Point(153, 26)
        Me.uteEloPrivitoStempelBezahlt.Name = "uteEloPrivitoStempelBezahlt"
        Me.uteEloPrivitoStempelBezahlt.Size = New System.Drawing.Size(136, 21)
        Me.uteEloPrivitoStempelBezahlt.TabIndex = 10
        '
        'IBSLabel78
        '
        Me.IBSLabel78.AutoSize = True
        Me.IBSLabel78.iBSMerkmal01 = Nothing
        Me.IBSLabel78.iBSMerkmal02 = Nothing
        Me.IBSLabel78.Location = New System.Drawing.Point(22, 30)
        Me.IBSLabel78.Name = "IBSLabel78"
        Me.IBSLabel78.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel78.TabIndex = 9
        Me.IBSLabel78.Text = "Bezahlt-Stempel"
        '
        'uteEloPrivitoTGA_Mask_Id
        '
        Me.uteEloPrivitoTGA_Mask_Id.iBSAutoSelect = False
        Me.uteEloPrivitoTGA_Mask_Id.iBSFNr = 0
        Me.uteEloPrivitoTGA_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoTGA_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoTGA_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloPrivitoTGA_Mask_Id.iBSSMOD_ok = False
        Me.uteEloPrivitoTGA_Mask_Id.Location = New System.Drawing.Point(152, 131)
        Me.uteEloPrivitoTGA_Mask_Id.Name = "uteEloPrivitoTGA_Mask_Id"
        Me.uteEloPrivitoTGA_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloPrivitoTGA_Mask_Id.TabIndex = 19
        '
        'IBSLabel73
        '
        Me.IBSLabel73.AutoSize = True
        Me.IBSLabel73.iBSMerkmal01 = Nothing
        Me.IBSLabel73.iBSMerkmal02 = Nothing
        Me.IBSLabel73.Location = New System.Drawing.Point(20, 135)
        Me.IBSLabel73.Name = "IBSLabel73"
        Me.IBSLabel73.Size = New System.Drawing.Size(118, 13)
        Me.IBSLabel73.TabIndex = 20
        Me.IBSLabel73.Text = "Mask-Id Tagesauszüge"
        '
        'uteEloPrivitoVerzeichnisER
        '
        Me.uteEloPrivitoVerzeichnisER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    End Sub

End Class
