Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()

        Dim EditorButton118 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance302 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton119 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim EditorButton114 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance301 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton115 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim EditorButton9 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("LESEN")
        Appearance302.Image = Global.GL.My.Resources.Resources.srch_16
        EditorButton118.Appearance = Appearance302
        EditorButton118.Key = "PFAD"
        EditorButton119.Key = "VERSION"
        EditorButton119.Text = "Elster-Version"
        EditorButton119.Visible = False
        Me.uteEloPrivitoVerzeichnisER.ButtonsRight.Add(EditorButton118)
        Me.uteEloPrivitoVerzeichnisER.ButtonsRight.Add(EditorButton119)
        Me.uteEloPrivitoVerzeichnisER.iBSAutoSelect = True
        Me.uteEloPrivitoVerzeichnisER.iBSFNr = 0
        Me.uteEloPrivitoVerzeichnisER.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoVerzeichnisER.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoVerzeichnisER.iBSPruefStatus = Nothing
        Me.uteEloPrivitoVerzeichnisER.iBSSMOD_ok = False
        Me.uteEloPrivitoVerzeichnisER.Location = New System.Drawing.Point(23, 252)
        Me.uteEloPrivitoVerzeichnisER.MaxLength = 256
        Me.uteEloPrivitoVerzeichnisER.Name = "uteEloPrivitoVerzeichnisER"
        Me.uteEloPrivitoVerzeichnisER.ShowOverflowIndicator = True
        Me.uteEloPrivitoVerzeichnisER.Size = New System.Drawing.Size(829, 21)
        Me.uteEloPrivitoVerzeichnisER.TabIndex = 18
        '
        'IBSLabel72
        '
        Me.IBSLabel72.AutoSize = True
        Me.IBSLabel72.iBSMerkmal01 = Nothing
        Me.IBSLabel72.iBSMerkmal02 = Nothing
        Me.IBSLabel72.Location = New System.Drawing.Point(20, 226)
        Me.IBSLabel72.Name = "IBSLabel72"
        Me.IBSLabel72.Size = New System.Drawing.Size(181, 13)
        Me.IBSLabel72.TabIndex = 17
        Me.IBSLabel72.Text = "Verzeichnis mit Eingangsrechnungen"
        '
        'uteEloPrivitoSAMMEL_Ordner_Id
        '
        Me.uteEloPrivitoSAMMEL_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloPrivitoSAMMEL_Ordner_Id.iBSAutoSelect = False
        Me.uteEloPrivitoSAMMEL_Ordner_Id.iBSFNr = 0
        Me.uteEloPrivitoSAMMEL_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoSAMMEL_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoSAMMEL_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloPrivitoSAMMEL_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloPrivitoSAMMEL_Ordner_Id.Location = New System.Drawing.Point(346, 59)
        Me.uteEloPrivitoSAMMEL_Ordner_Id.Name = "uteEloPrivitoSAMMEL_Ordner_Id"
        Me.uteEloPrivitoSAMMEL_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloPrivitoSAMMEL_Ordner_Id.TabIndex = 15
        '
        'IBSLabel71
        '
        Me.IBSLabel71.AutoSize = True
        Me.IBSLabel71.iBSMerkmal01 = Nothing
        Me.IBSLabel71.iBSMerkmal02 = Nothing
        Me.IBSLabel71.Location = New System.Drawing.Point(20, 63)
        Me.IBSLabel71.Name = "IBSLabel71"
        Me.IBSLabel71.Size = New System.Drawing.Size(320, 13)
        Me.IBSLabel71.TabIndex = 16
        Me.IBSLabel71.Text = "Ordner-Id für Dokumente, die nicht direkt abgelegt werden können"
        '
        'uteEloPrivitoKRED_Ordner_Id
        '
        Me.uteEloPrivitoKRED_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloPrivitoKRED_Ordner_Id.iBSAutoSelect = False
        Me.uteEloPrivitoKRED_Ordner_Id.iBSFNr = 0
        Me.uteEloPrivitoKRED_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoKRED_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoKRED_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloPrivitoKRED_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloPrivitoKRED_Ordner_Id.Location = New System.Drawing.Point(346, 25)
        Me.uteEloPrivitoKRED_Ordner_Id.Name = "uteEloPrivitoKRED_Ordner_Id"
        Me.uteEloPrivitoKRED_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloPrivitoKRED_Ordner_Id.TabIndex = 14
        '
        'IBSLabel59
        '
        Me.IBSLabel59.AutoSize = True
        Me.IBSLabel59.iBSMerkmal01 = Nothing
        Me.IBSLabel59.iBSMerkmal02 = Nothing
        Me.IBSLabel59.Location = New System.Drawing.Point(238, 29)
        Me.IBSLabel59.Name = "IBSLabel59"
        Me.IBSLabel59.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel59.TabIndex = 13
        Me.IBSLabel59.Text = "Ordner-Id Kreditoren"
        '
        'uteEloPrivitoDEB_Ordner_Id
        '
        Me.uteEloPrivitoDEB_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloPrivitoDEB_Ordner_Id.iBSAutoSelect = False
        Me.uteEloPrivitoDEB_Ordner_Id.iBSFNr = 0
        Me.uteEloPrivitoDEB_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloPrivitoDEB_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloPrivitoDEB_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloPrivitoDEB_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloPrivitoDEB_Ordner_Id.Location = New System.Drawing.Point(129, 25)
        Me.uteEloPrivitoDEB_Ordner_Id.Name = "uteEloPrivitoDEB_Ordner_Id"
        Me.uteEloPrivitoDEB_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloPrivitoDEB_Ordner_Id.TabIndex = 10
        '
        'IBSLabel58
        '
        Me.IBSLabel58.AutoSize = True
        Me.IBSLabel58.iBSMerkmal01 = Nothing
        Me.IBSLabel58.iBSMerkmal02 = Nothing
        Me.IBSLabel58.Location = New System.Drawing.Point(20, 29)
        Me.IBSLabel58.Name = "IBSLabel58"
        Me.IBSLabel58.Size = New System.Drawing.Size(100, 13)
        Me.IBSLabel58.TabIndex = 12
        Me.IBSLabel58.Text = "Ordner-Id Debitoren"
        '
        'UltraTabPageControl21
        '
        Me.UltraTabPageControl21.Controls.Add(Me.GroupBox12)
        Me.UltraTabPageControl21.Controls.Add(Me.GroupBox11)
        Me.UltraTabPageControl21.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl21.Name = "UltraTabPageControl21"
        Me.UltraTabPageControl21.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY)
        Me.GroupBox12.Controls.Add(Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX)
        Me.GroupBox12.Controls.Add(Me.uteEloRenbelioStempelFIRECHBU2FIBUCH)
        Me.GroupBox12.Controls.Add(Me.IBSLabel63)
        Me.GroupBox12.Controls.Add(Me.IBSLabel64)
        Me.GroupBox12.Controls.Add(Me.IBSLabel65)
        Me.GroupBox12.Controls.Add(Me.IBSLabel69)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 119)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(879, 606)
        Me.GroupBox12.TabIndex = 1
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "ELO-Textstempel"
        '
        'uneEloRenbelioStempelFIRECHBU2FIBUCHY
        '
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.FormatString = "0"
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.iBSAutoSelect = False
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.iBSFNr = 0
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.iBSMerkmal01 = Nothing
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.iBSMerkmal02 = Nothing
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.iBSPruefStatus = Nothing
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.iBSSMOD_ok = False
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.Location = New System.Drawing.Point(391, 30)
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.MaskInput = "nnn"
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.MaxValue = 999
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.MinValue = 0
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.Name = "uneEloRenbelioStempelFIRECHBU2FIBUCHY"
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.Nullable = True
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.Size = New System.Drawing.Size(50, 21)
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHY.TabIndex = 19
        '
        'uneEloRenbelioStempelFIRECHBU2FIBUCHX
        '
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.FormatString = "0"
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.iBSAutoSelect = False
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.iBSFNr = 0
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.iBSMerkmal01 = Nothing
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.iBSMerkmal02 = Nothing
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.iBSPruefStatus = Nothing
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.iBSSMOD_ok = False
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.Location = New System.Drawing.Point(308, 30)
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.MaskInput = "nnn"
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.MaxValue = 999
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.MinValue = 0
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.Name = "uneEloRenbelioStempelFIRECHBU2FIBUCHX"
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.Nullable = True
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.Size = New System.Drawing.Size(50, 21)
        Me.uneEloRenbelioStempelFIRECHBU2FIBUCHX.TabIndex = 18
        '
        'uteEloRenbelioStempelFIRECHBU2FIBUCH
        '
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.iBSAutoSelect = False
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.iBSFNr = 0
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.iBSMerkmal01 = Nothing
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.iBSMerkmal02 = Nothing
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.iBSPruefStatus = Nothing
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.iBSSMOD_ok = False
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.Location = New System.Drawing.Point(153, 30)
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.Name = "uteEloRenbelioStempelFIRECHBU2FIBUCH"
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.Size = New System.Drawing.Size(136, 21)
        Me.uteEloRenbelioStempelFIRECHBU2FIBUCH.TabIndex = 17
        '
        'IBSLabel63
        '
        Me.IBSLabel63.AutoSize = True
        Me.IBSLabel63.iBSMerkmal01 = Nothing
        Me.IBSLabel63.iBSMerkmal02 = Nothing
        Me.IBSLabel63.Location = New System.Drawing.Point(22, 34)
        Me.IBSLabel63.Name = "IBSLabel63"
        Me.IBSLabel63.Size = New System.Drawing.Size(103, 13)
        Me.IBSLabel63.TabIndex = 16
        Me.IBSLabel63.Text = "Rebu->Fibu-Stempel"
        '
        'IBSLabel64
        '
        Me.IBSLabel64.AutoSize = True
        Me.IBSLabel64.iBSMerkmal01 = Nothing
        Me.IBSLabel64.iBSMerkmal02 = Nothing
        Me.IBSLabel64.Location = New System.Drawing.Point(389, 0)
        Me.IBSLabel64.Name = "IBSLabel64"
        Me.IBSLabel64.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel64.TabIndex = 13
        Me.IBSLabel64.Text = "y-Position"
        '
        'IBSLabel65
        '
        Me.IBSLabel65.AutoSize = True
        Me.IBSLabel65.iBSMerkmal01 = Nothing
        Me.IBSLabel65.iBSMerkmal02 = Nothing
        Me.IBSLabel65.Location = New System.Drawing.Point(305, 0)
        Me.IBSLabel65.Name = "IBSLabel65"
        Me.IBSLabel65.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel65.TabIndex = 12
        Me.IBSLabel65.Text = "x-Position"
        '
        'IBSLabel69
        '
        Me.IBSLabel69.AutoSize = True
        Me.IBSLabel69.iBSMerkmal01 = Nothing
        Me.IBSLabel69.iBSMerkmal02 = Nothing
        Me.IBSLabel69.Location = New System.Drawing.Point(150, 0)
        Me.IBSLabel69.Name = "IBSLabel69"
        Me.IBSLabel69.Size = New System.Drawing.Size(71, 13)
        Me.IBSLabel69.TabIndex = 11
        Me.IBSLabel69.Text = "Stempelname"
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.uteEloRenbelioAUSRNG_Ordner_Id)
        Me.GroupBox11.Controls.Add(Me.IBSLabel74)
        Me.GroupBox11.Controls.Add(Me.uteEloRenbelioAUSRNG_Mask_Id)
        Me.GroupBox11.Controls.Add(Me.IBSLabel79)
        Me.GroupBox11.Controls.Add(Me.IBSLabel80)
        Me.GroupBox11.Controls.Add(Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht)
        Me.GroupBox11.Controls.Add(Me.IBSLabel70)
        Me.GroupBox11.Controls.Add(Me.uteEloRenbelioEINRNG_Mask_Id)
        Me.GroupBox11.Controls.Add(Me.IBSLabel66)
        Me.GroupBox11.Controls.Add(Me.uteEloRenbelioEINRNG_Ordner_Id)
        Me.GroupBox11.Controls.Add(Me.IBSLabel67)
        Me.GroupBox11.Controls.Add(Me.IBSLabel68)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(879, 110)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "ELO-Ordner und -Verschlagwortungsmasken"
        '
        'uteEloRenbelioAUSRNG_Ordner_Id
        '
        Me.uteEloRenbelioAUSRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloRenbelioAUSRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloRenbelioAUSRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloRenbelioAUSRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloRenbelioAUSRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloRenbelioAUSRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloRenbelioAUSRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloRenbelioAUSRNG_Ordner_Id.Location = New System.Drawing.Point(241, 51)
        Me.uteEloRenbelioAUSRNG_Ordner_Id.Name = "uteEloRenbelioAUSRNG_Ordner_Id"
        Me.uteEloRenbelioAUSRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloRenbelioAUSRNG_Ordner_Id.TabIndex = 3
        '
        'IBSLabel74
        '
        Me.IBSLabel74.AutoSize = True
        Me.IBSLabel74.iBSMerkmal01 = Nothing
        Me.IBSLabel74.iBSMerkmal02 = Nothing
        Me.IBSLabel74.Location = New System.Drawing.Point(150, 55)
        Me.IBSLabel74.Name = "IBSLabel74"
        Me.IBSLabel74.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel74.TabIndex = 19
        Me.IBSLabel74.Text = "Ordner-Id"
        '
        'uteEloRenbelioAUSRNG_Mask_Id
        '
        Me.uteEloRenbelioAUSRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloRenbelioAUSRNG_Mask_Id.iBSFNr = 0
        Me.uteEloRenbelioAUSRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloRenbelioAUSRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloRenbelioAUSRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloRenbelioAUSRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloRenbelioAUSRNG_Mask_Id.Location = New System.Drawing.Point(589, 51)
        Me.uteEloRenbelioAUSRNG_Mask_Id.Name = "uteEloRenbelioAUSRNG_Mask_Id"
        Me.uteEloRenbelioAUSRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloRenbelioAUSRNG_Mask_Id.TabIndex = 4
        '
        'IBSLabel79
        '
        Me.IBSLabel79.AutoSize = True
        Me.IBSLabel79.iBSMerkmal01 = Nothing
        Me.IBSLabel79.iBSMerkmal02 = Nothing
        Me.IBSLabel79.Location = New System.Drawing.Point(535, 55)
        Me.IBSLabel79.Name = "IBSLabel79"
        Me.IBSLabel79.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel79.TabIndex = 17
        Me.IBSLabel79.Text = "Mask_Id"
        '
        'IBSLabel80
        '
        Me.IBSLabel80.AutoSize = True
        Me.IBSLabel80.iBSMerkmal01 = Nothing
        Me.IBSLabel80.iBSMerkmal02 = Nothing
        Me.IBSLabel80.Location = New System.Drawing.Point(22, 55)
        Me.IBSLabel80.Name = "IBSLabel80"
        Me.IBSLabel80.Size = New System.Drawing.Size(111, 13)
        Me.IBSLabel80.TabIndex = 16
        Me.IBSLabel80.Text = "Ausgangsrechnungen"
        '
        'uteEloRenbelioEINRNG_Ordner_Id_gebucht
        '
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.ContextMenuStrip = Me.cmnuELO
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.iBSAutoSelect = False
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.iBSFNr = 0
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.iBSMerkmal01 = Nothing
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.iBSMerkmal02 = Nothing
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.iBSPruefStatus = Nothing
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.iBSSMOD_ok = False
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.Location = New System.Drawing.Point(437, 24)
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.Name = "uteEloRenbelioEINRNG_Ordner_Id_gebucht"
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.Size = New System.Drawing.Size(82, 21)
        Me.uteEloRenbelioEINRNG_Ordner_Id_gebucht.TabIndex = 1
        '
        'IBSLabel70
        '
        Me.IBSLabel70.AutoSize = True
        Me.IBSLabel70.iBSMerkmal01 = Nothing
        Me.IBSLabel70.iBSMerkmal02 = Nothing
        Me.IBSLabel70.Location = New System.Drawing.Point(338, 28)
        Me.IBSLabel70.Name = "IBSLabel70"
        Me.IBSLabel70.Size = New System.Drawing.Size(93, 13)
        Me.IBSLabel70.TabIndex = 13
        Me.IBSLabel70.Text = "Ordner-Id gebucht"
        '
        'uteEloRenbelioEINRNG_Mask_Id
        '
        Me.uteEloRenbelioEINRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloRenbelioEINRNG_Mask_Id.iBSFNr = 0
        Me.uteEloRenbelioEINRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloRenbelioEINRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloRenbelioEINRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloRenbelioEINRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloRenbelioEINRNG_Mask_Id.Location = New System.Drawing.Point(589, 24)
        Me.uteEloRenbelioEINRNG_Mask_Id.Name = "uteEloRenbelioEINRNG_Mask_Id"
        Me.uteEloRenbelioEINRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloRenbelioEINRNG_Mask_Id.TabIndex = 2
        '
        'IBSLabel66
        '
        Me.IBSLabel66.AutoSize = True
        Me.IBSLabel66.iBSMerkmal01 = Nothing
        Me.IBSLabel66.iBSMerkmal02 = Nothing
        Me.IBSLabel66.Location = New System.Drawing.Point(535, 28)
        Me.IBSLabel66.Name = "IBSLabel66"
        Me.IBSLabel66.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel66.TabIndex = 11
        Me.IBSLabel66.Text = "Mask_Id"
        '
        'uteEloRenbelioEINRNG_Ordner_Id
        '
        Me.uteEloRenbelioEINRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloRenbelioEINRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloRenbelioEINRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloRenbelioEINRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloRenbelioEINRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloRenbelioEINRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloRenbelioEINRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloRenbelioEINRNG_Ordner_Id.Location = New System.Drawing.Point(241, 24)
        Me.uteEloRenbelioEINRNG_Ordner_Id.Name = "uteEloRenbelioEINRNG_Ordner_Id"
        Me.uteEloRenbelioEINRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloRenbelioEINRNG_Ordner_Id.TabIndex = 0
        '
        'IBSLabel67
        '
        Me.IBSLabel67.AutoSize = True
        Me.IBSLabel67.iBSMerkmal01 = Nothing
        Me.IBSLabel67.iBSMerkmal02 = Nothing
        Me.IBSLabel67.Location = New System.Drawing.Point(150, 28)
        Me.IBSLabel67.Name = "IBSLabel67"
        Me.IBSLabel67.Size = New System.Drawing.Size(85, 13)
        Me.IBSLabel67.TabIndex = 9
        Me.IBSLabel67.Text = "Ordner-Id erfasst"
        '
        'IBSLabel68
        '
        Me.IBSLabel68.AutoSize = True
        Me.IBSLabel68.iBSMerkmal01 = Nothing
        Me.IBSLabel68.iBSMerkmal02 = Nothing
        Me.IBSLabel68.Location = New System.Drawing.Point(22, 28)
        Me.IBSLabel68.Name = "IBSLabel68"
        Me.IBSLabel68.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel68.TabIndex = 8
        Me.IBSLabel68.Text = "Eingangsrechnungen"
        '
        'UltraTabPageControl25
        '
        Me.UltraTabPageControl25.Controls.Add(Me.GroupBox19)
        Me.UltraTabPageControl25.Controls.Add(Me.GroupBox17)
        Me.UltraTabPageControl25.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl25.Name = "UltraTabPageControl25"
        Me.UltraTabPageControl25.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox19
        '
        Me.GroupBox19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioBAUSTELLE_Mask_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel109)
        Me.GroupBox19.Controls.Add(Me.IBSLabel111)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioMAHNUNG_Ordner_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel99)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioMAHNUNG_Mask_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel103)
        Me.GroupBox19.Controls.Add(Me.IBSLabel104)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioANGEBOT_Mask_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel105)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioANGEBOT_Ordner_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel106)
        Me.GroupBox19.Controls.Add(Me.IBSLabel107)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioAUSRNG_Ordner_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel96)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioAUSRNG_Mask_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel97)
        Me.GroupBox19.Controls.Add(Me.IBSLabel98)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioEINRNG_Mask_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel100)
        Me.GroupBox19.Controls.Add(Me.uteEloMellavioEINRNG_Ordner_Id)
        Me.GroupBox19.Controls.Add(Me.IBSLabel101)
        Me.GroupBox19.Controls.Add(Me.IBSLabel102)
        Me.GroupBox19.Location = New System.Drawing.Point(3, 121)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(891, 175)
        Me.GroupBox19.TabIndex = 1
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "ELO-Ordner und -Verschlagwortungsmasken"
        '
        'uteEloMellavioBAUSTELLE_Mask_Id
        '
        Me.uteEloMellavioBAUSTELLE_Mask_Id.iBSAutoSelect = False
        Me.uteEloMellavioBAUSTELLE_Mask_Id.iBSFNr = 0
        Me.uteEloMellavioBAUSTELLE_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioBAUSTELLE_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioBAUSTELLE_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioBAUSTELLE_Mask_Id.iBSSMOD_ok = False
        Me.uteEloMellavioBAUSTELLE_Mask_Id.Location = New System.Drawing.Point(375, 23)
        Me.uteEloMellavioBAUSTELLE_Mask_Id.Name = "uteEloMellavioBAUSTELLE_Mask_Id"
        Me.uteEloMellavioBAUSTELLE_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioBAUSTELLE_Mask_Id.TabIndex = 1
        '
        'IBSLabel109
        '
        Me.IBSLabel109.AutoSize = True
        Me.IBSLabel109.iBSMerkmal01 = Nothing
        Me.IBSLabel109.iBSMerkmal02 = Nothing
        Me.IBSLabel109.Location = New System.Drawing.Point(321, 27)
        Me.IBSLabel109.Name = "IBSLabel109"
        Me.IBSLabel109.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel109.TabIndex = 46
        Me.IBSLabel109.Text = "Mask_Id"
        '
        'IBSLabel111
        '
        Me.IBSLabel111.AutoSize = True
        Me.IBSLabel111.iBSMerkmal01 = Nothing
        Me.IBSLabel111.iBSMerkmal02 = Nothing
        Me.IBSLabel111.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel111.Name = "IBSLabel111"
        Me.IBSLabel111.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel111.TabIndex = 44
        Me.IBSLabel111.Text = "Baustellen"
        '
        'uteEloMellavioMAHNUNG_Ordner_Id
        '
        Me.uteEloMellavioMAHNUNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloMellavioMAHNUNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloMellavioMAHNUNG_Ordner_Id.iBSFNr = 0
        Me.uteEloMellavioMAHNUNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioMAHNUNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioMAHNUNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioMAHNUNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloMellavioMAHNUNG_Ordner_Id.Location = New System.Drawing.Point(207, 131)
        Me.uteEloMellavioMAHNUNG_Ordner_Id.Name = "uteEloMellavioMAHNUNG_Ordner_Id"
        Me.uteEloMellavioMAHNUNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioMAHNUNG_Ordner_Id.TabIndex = 8
        '
        'IBSLabel99
        '
        Me.IBSLabel99.AutoSize = True
        Me.IBSLabel99.iBSMerkmal01 = Nothing
        Me.IBSLabel99.iBSMerkmal02 = Nothing
        Me.IBSLabel99.Location = New System.Drawing.Point(150, 135)
        Me.IBSLabel99.Name = "IBSLabel99"
        Me.IBSLabel99.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel99.TabIndex = 41
        Me.IBSLabel99.Text = "Ordner-Id"
        '
        'uteEloMellavioMAHNUNG_Mask_Id
        '
        Me.uteEloMellavioMAHNUNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloMellavioMAHNUNG_Mask_Id.iBSFNr = 0
        Me.uteEloMellavioMAHNUNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioMAHNUNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioMAHNUNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioMAHNUNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloMellavioMAHNUNG_Mask_Id.Location = New System.Drawing.Point(375, 131)
        Me.uteEloMellavioMAHNUNG_Mask_Id.Name = "uteEloMellavioMAHNUNG_Mask_Id"
        Me.uteEloMellavioMAHNUNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioMAHNUNG_Mask_Id.TabIndex = 9
        '
        'IBSLabel103
        '
        Me.IBSLabel103.AutoSize = True
        Me.IBSLabel103.iBSMerkmal01 = Nothing
        Me.IBSLabel103.iBSMerkmal02 = Nothing
        Me.IBSLabel103.Location = New System.Drawing.Point(321, 135)
        Me.IBSLabel103.Name = "IBSLabel103"
        Me.IBSLabel103.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel103.TabIndex = 40
        Me.IBSLabel103.Text = "Mask_Id"
        '
        'IBSLabel104
        '
        Me.IBSLabel104.AutoSize = True
        Me.IBSLabel104.iBSMerkmal01 = Nothing
        Me.IBSLabel104.iBSMerkmal02 = Nothing
        Me.IBSLabel104.Location = New System.Drawing.Point(22, 81)
        Me.IBSLabel104.Name = "IBSLabel104"
        Me.IBSLabel104.Size = New System.Drawing.Size(111, 13)
        Me.IBSLabel104.TabIndex = 39
        Me.IBSLabel104.Text = "Ausgangsrechnungen"
        '
        'uteEloMellavioANGEBOT_Mask_Id
        '
        Me.uteEloMellavioANGEBOT_Mask_Id.iBSAutoSelect = False
        Me.uteEloMellavioANGEBOT_Mask_Id.iBSFNr = 0
        Me.uteEloMellavioANGEBOT_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioANGEBOT_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioANGEBOT_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioANGEBOT_Mask_Id.iBSSMOD_ok = False
        Me.uteEloMellavioANGEBOT_Mask_Id.Location = New System.Drawing.Point(375, 50)
        Me.uteEloMellavioANGEBOT_Mask_Id.Name = "uteEloMellavioANGEBOT_Mask_Id"
        Me.uteEloMellavioANGEBOT_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioANGEBOT_Mask_Id.TabIndex = 3
        '
        'IBSLabel105
        '
        Me.IBSLabel105.AutoSize = True
        Me.IBSLabel105.iBSMerkmal01 = Nothing
        Me.IBSLabel105.iBSMerkmal02 = Nothing
        Me.IBSLabel105.Location = New System.Drawing.Point(321, 54)
        Me.IBSLabel105.Name = "IBSLabel105"
        Me.IBSLabel105.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel105.TabIndex = 38
        Me.IBSLabel105.Text = "Mask_Id"
        '
        'uteEloMellavioANGEBOT_Ordner_Id
        '
        Me.uteEloMellavioANGEBOT_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloMellavioANGEBOT_Ordner_Id.iBSAutoSelect = False
        Me.uteEloMellavioANGEBOT_Ordner_Id.iBSFNr = 0
        Me.uteEloMellavioANGEBOT_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioANGEBOT_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioANGEBOT_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioANGEBOT_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloMellavioANGEBOT_Ordner_Id.Location = New System.Drawing.Point(207, 50)
        Me.uteEloMellavioANGEBOT_Ordner_Id.Name = "uteEloMellavioANGEBOT_Ordner_Id"
        Me.uteEloMellavioANGEBOT_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioANGEBOT_Ordner_Id.TabIndex = 2
        '
        'IBSLabel106
        '
        Me.IBSLabel106.AutoSize = True
        Me.IBSLabel106.iBSMerkmal01 = Nothing
        Me.IBSLabel106.iBSMerkmal02 = Nothing
        Me.IBSLabel106.Location = New System.Drawing.Point(150, 54)
        Me.IBSLabel106.Name = "IBSLabel106"
        Me.IBSLabel106.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel106.TabIndex = 37
        Me.IBSLabel106.Text = "Ordner-Id"
        '
        'IBSLabel107
        '
        Me.IBSLabel107.AutoSize = True
        Me.IBSLabel107.iBSMerkmal01 = Nothing
        Me.IBSLabel107.iBSMerkmal02 = Nothing
        Me.IBSLabel107.Location = New System.Drawing.Point(22, 108)
        Me.IBSLabel107.Name = "IBSLabel107"
        Me.IBSLabel107.Size = New System.Drawing.Size(108, 13)
        Me.IBSLabel107.TabIndex = 36
        Me.IBSLabel107.Text = "Eingangsrechnungen"
        '
        'uteEloMellavioAUSRNG_Ordner_Id
        '
        Me.uteEloMellavioAUSRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloMellavioAUSRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloMellavioAUSRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloMellavioAUSRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioAUSRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioAUSRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioAUSRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloMellavioAUSRNG_Ordner_Id.Location = New System.Drawing.Point(207, 77)
        Me.uteEloMellavioAUSRNG_Ordner_Id.Name = "uteEloMellavioAUSRNG_Ordner_Id"
        Me.uteEloMellavioAUSRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioAUSRNG_Ordner_Id.TabIndex = 4
        '
        'IBSLabel96
        '
        Me.IBSLabel96.AutoSize = True
        Me.IBSLabel96.iBSMerkmal01 = Nothing
        Me.IBSLabel96.iBSMerkmal02 = Nothing
        Me.IBSLabel96.Location = New System.Drawing.Point(150, 81)
        Me.IBSLabel96.Name = "IBSLabel96"
        Me.IBSLabel96.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel96.TabIndex = 31
        Me.IBSLabel96.Text = "Ordner-Id"
        '
        'uteEloMellavioAUSRNG_Mask_Id
        '
        Me.uteEloMellavioAUSRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloMellavioAUSRNG_Mask_Id.iBSFNr = 0
        Me.uteEloMellavioAUSRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioAUSRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioAUSRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioAUSRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloMellavioAUSRNG_Mask_Id.Location = New System.Drawing.Point(375, 77)
        Me.uteEloMellavioAUSRNG_Mask_Id.Name = "uteEloMellavioAUSRNG_Mask_Id"
        Me.uteEloMellavioAUSRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioAUSRNG_Mask_Id.TabIndex = 5
        '
        'IBSLabel97
        '
        Me.IBSLabel97.AutoSize = True
        Me.IBSLabel97.iBSMerkmal01 = Nothing
        Me.IBSLabel97.iBSMerkmal02 = Nothing
        Me.IBSLabel97.Location = New System.Drawing.Point(321, 81)
        Me.IBSLabel97.Name = "IBSLabel97"
        Me.IBSLabel97.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel97.TabIndex = 30
        Me.IBSLabel97.Text = "Mask_Id"
        '
        'IBSLabel98
        '
        Me.IBSLabel98.AutoSize = True
        Me.IBSLabel98.iBSMerkmal01 = Nothing
        Me.IBSLabel98.iBSMerkmal02 = Nothing
        Me.IBSLabel98.Location = New System.Drawing.Point(22, 135)
        Me.IBSLabel98.Name = "IBSLabel98"
        Me.IBSLabel98.Size = New System.Drawing.Size(64, 13)
        Me.IBSLabel98.TabIndex = 29
        Me.IBSLabel98.Text = "Mahnungen"
        '
        'uteEloMellavioEINRNG_Mask_Id
        '
        Me.uteEloMellavioEINRNG_Mask_Id.iBSAutoSelect = False
        Me.uteEloMellavioEINRNG_Mask_Id.iBSFNr = 0
        Me.uteEloMellavioEINRNG_Mask_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioEINRNG_Mask_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioEINRNG_Mask_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioEINRNG_Mask_Id.iBSSMOD_ok = False
        Me.uteEloMellavioEINRNG_Mask_Id.Location = New System.Drawing.Point(375, 104)
        Me.uteEloMellavioEINRNG_Mask_Id.Name = "uteEloMellavioEINRNG_Mask_Id"
        Me.uteEloMellavioEINRNG_Mask_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioEINRNG_Mask_Id.TabIndex = 7
        '
        'IBSLabel100
        '
        Me.IBSLabel100.AutoSize = True
        Me.IBSLabel100.iBSMerkmal01 = Nothing
        Me.IBSLabel100.iBSMerkmal02 = Nothing
        Me.IBSLabel100.Location = New System.Drawing.Point(321, 108)
        Me.IBSLabel100.Name = "IBSLabel100"
        Me.IBSLabel100.Size = New System.Drawing.Size(48, 13)
        Me.IBSLabel100.TabIndex = 27
        Me.IBSLabel100.Text = "Mask_Id"
        '
        'uteEloMellavioEINRNG_Ordner_Id
        '
        Me.uteEloMellavioEINRNG_Ordner_Id.ContextMenuStrip = Me.cmnuELO
        Me.uteEloMellavioEINRNG_Ordner_Id.iBSAutoSelect = False
        Me.uteEloMellavioEINRNG_Ordner_Id.iBSFNr = 0
        Me.uteEloMellavioEINRNG_Ordner_Id.iBSMerkmal01 = Nothing
        Me.uteEloMellavioEINRNG_Ordner_Id.iBSMerkmal02 = Nothing
        Me.uteEloMellavioEINRNG_Ordner_Id.iBSPruefStatus = Nothing
        Me.uteEloMellavioEINRNG_Ordner_Id.iBSSMOD_ok = False
        Me.uteEloMellavioEINRNG_Ordner_Id.Location = New System.Drawing.Point(207, 104)
        Me.uteEloMellavioEINRNG_Ordner_Id.Name = "uteEloMellavioEINRNG_Ordner_Id"
        Me.uteEloMellavioEINRNG_Ordner_Id.Size = New System.Drawing.Size(82, 21)
        Me.uteEloMellavioEINRNG_Ordner_Id.TabIndex = 6
        '
        'IBSLabel101
        '
        Me.IBSLabel101.AutoSize = True
        Me.IBSLabel101.iBSMerkmal01 = Nothing
        Me.IBSLabel101.iBSMerkmal02 = Nothing
        Me.IBSLabel101.Location = New System.Drawing.Point(150, 108)
        Me.IBSLabel101.Name = "IBSLabel101"
        Me.IBSLabel101.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel101.TabIndex = 26
        Me.IBSLabel101.Text = "Ordner-Id"
        '
        'IBSLabel102
        '
        Me.IBSLabel102.AutoSize = True
        Me.IBSLabel102.iBSMerkmal01 = Nothing
        Me.IBSLabel102.iBSMerkmal02 = Nothing
        Me.IBSLabel102.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel102.Name = "IBSLabel102"
        Me.IBSLabel102.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel102.TabIndex = 25
        Me.IBSLabel102.Text = "Angebote"
        '
        'GroupBox17
        '
        Me.GroupBox17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox17.Controls.Add(Me.uteEloMELLAVIOAusgabeVerzeichnis)
        Me.GroupBox17.Controls.Add(Me.IBSLabel89)
        Me.GroupBox17.Controls.Add(Me.uteEloMELLAVIOFirmen)
        Me.GroupBox17.Controls.Add(Me.IBSLabel90)
        Me.GroupBox17.Controls.Add(Me.IBSLabel91)
        Me.GroupBox17.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(891, 112)
        Me.GroupBox17.TabIndex = 0
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Vorgaben für die Matchingdaten"
        '
        'uteEloMELLAVIOAusgabeVerzeichnis
        '
        Me.uteEloMELLAVIOAusgabeVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance301.Image = Global.GL.My.Resources.Resources.srch_16
        EditorButton114.Appearance = Appearance301
        EditorButton114.Key = "PFAD"
        EditorButton115.Key = "VERSION"
        EditorButton115.Text = "Elster-Version"
        EditorButton115.Visible = False
        Me.uteEloMELLAVIOAusgabeVerzeichnis.ButtonsRight.Add(EditorButton114)
        Me.uteEloMELLAVIOAusgabeVerzeichnis.ButtonsRight.Add(EditorButton115)
        Me.uteEloMELLAVIOAusgabeVerzeichnis.iBSAutoSelect = True
        Me.uteEloMELLAVIOAusgabeVerzeichnis.iBSFNr = 0
        Me.uteEloMELLAVIOAusgabeVerzeichnis.iBSMerkmal01 = Nothing
        Me.uteEloMELLAVIOAusgabeVerzeichnis.iBSMerkmal02 = Nothing
        Me.uteEloMELLAVIOAusgabeVerzeichnis.iBSPruefStatus = Nothing
        Me.uteEloMELLAVIOAusgabeVerzeichnis.iBSSMOD_ok = False
        Me.uteEloMELLAVIOAusgabeVerzeichnis.Location = New System.Drawing.Point(130, 23)
        Me.uteEloMELLAVIOAusgabeVerzeichnis.MaxLength = 256
        Me.uteEloMELLAVIOAusgabeVerzeichnis.Name = "uteEloMELLAVIOAusgabeVerzeichnis"
        Me.uteEloMELLAVIOAusgabeVerzeichnis.ShowOverflowIndicator = True
        Me.uteEloMELLAVIOAusgabeVerzeichnis.Size = New System.Drawing.Size(755, 21)
        Me.uteEloMELLAVIOAusgabeVerzeichnis.TabIndex = 0
        '
        'IBSLabel89
        '
        Me.IBSLabel89.AutoSize = True
        Me.IBSLabel89.iBSMerkmal01 = Nothing
        Me.IBSLabel89.iBSMerkmal02 = Nothing
        Me.IBSLabel89.Location = New System.Drawing.Point(127, 74)
        Me.IBSLabel89.Name = "IBSLabel89"
        Me.IBSLabel89.Size = New System.Drawing.Size(312, 13)
        Me.IBSLabel89.TabIndex = 2
        Me.IBSLabel89.Text = "(Die Firmennummern müssen mit dem Zeichen ! getrennt werden)"
        '
        'uteEloMELLAVIOFirmen
        '
        Me.uteEloMELLAVIOFirmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloMELLAVIOFirmen.iBSAutoSelect = True
        Me.uteEloMELLAVIOFirmen.iBSFNr = 0
        Me.uteEloMELLAVIOFirmen.iBSMerkmal01 = Nothing
        Me.uteEloMELLAVIOFirmen.iBSMerkmal02 = Nothing
        Me.uteEloMELLAVIOFirmen.iBSPruefStatus = Nothing
        Me.uteEloMELLAVIOFirmen.iBSSMOD_ok = False
        Me.uteEloMELLAVIOFirmen.Location = New System.Drawing.Point(130, 50)
        Me.uteEloMELLAVIOFirmen.Name = "uteEloMELLAVIOFirmen"
        Me.uteEloMELLAVIOFirmen.Size = New System.Drawing.Size(755, 21)
        Me.uteEloMELLAVIOFirmen.TabIndex = 1
        '
        'IBSLabel90
        '
        Me.IBSLabel90.AutoSize = True
        Me.IBSLabel90.iBSMerkmal01 = Nothing
        Me.IBSLabel90.iBSMerkmal02 = Nothing
        Me.IBSLabel90.Location = New System.Drawing.Point(22, 54)
        Me.IBSLabel90.Name = "IBSLabel90"
        Me.IBSLabel90.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel90.TabIndex = 2
        Me.IBSLabel90.Text = "Firmen"
        '
        'IBSLabel91
        '
        Me.IBSLabel91.AutoSize = True
        Me.IBSLabel91.iBSMerkmal01 = Nothing
        Me.IBSLabel91.iBSMerkmal02 = Nothing
        Me.IBSLabel91.Location = New System.Drawing.Point(22, 27)
        Me.IBSLabel91.Name = "IBSLabel91"
        Me.IBSLabel91.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel91.TabIndex = 0
        Me.IBSLabel91.Text = "Ausgabeverzeichnis"
        '
        'UltraTabPageControl24
        '
        Me.UltraTabPageControl24.Controls.Add(Me.GroupBox28)
        Me.UltraTabPageControl24.Controls.Add(Me.GroupBox22)
        Me.UltraTabPageControl24.Controls.Add(Me.GroupBox20)
        Me.UltraTabPageControl24.Controls.Add(Me.GroupBox16)
        Me.UltraTabPageControl24.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl24.Name = "UltraTabPageControl24"
        Me.UltraTabPageControl24.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.uteEloOATSonderBenutzerLoesen)
        Me.GroupBox28.Controls.Add(Me.IBSLabel159)
        Me.GroupBox28.Location = New System.Drawing.Point(2, 271)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(892, 100)
        Me.GroupBox28.TabIndex = 20
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "Sonderfunktion"
        '
        'uteEloOATSonderBenutzerLoesen
        '
        Me.uteEloOATSonderBenutzerLoesen.iBSAutoSelect = True
        Me.uteEloOATSonderBenutzerLoesen.iBSFNr = 0
        Me.uteEloOATSonderBenutzerLoesen.iBSMerkmal01 = Nothing
        Me.uteEloOATSonderBenutzerLoesen.iBSMerkmal02 = Nothing
        Me.uteEloOATSonderBenutzerLoesen.iBSPruefStatus = Nothing
        Me.uteEloOATSonderBenutzerLoesen.iBSSMOD_ok = False
        Me.uteEloOATSonderBenutzerLoesen.Location = New System.Drawing.Point(435, 27)
        Me.uteEloOATSonderBenutzerLoesen.Name = "uteEloOATSonderBenutzerLoesen"
        Me.uteEloOATSonderBenutzerLoesen.Size = New System.Drawing.Size(445, 21)
        Me.uteEloOATSonderBenutzerLoesen.TabIndex = 46
        '
        'IBSLabel159
        '
        Me.IBSLabel159.AutoSize = True
        Me.IBSLabel159.iBSMerkmal01 = Nothing
        Me.IBSLabel159.iBSMerkmal02 = Nothing
        Me.IBSLabel159.Location = New System.Drawing.Point(23, 31)
        Me.IBSLabel159.Name = "IBSLabel159"
        Me.IBSLabel159.Size = New System.Drawing.Size(395, 13)
        Me.IBSLabel159.TabIndex = 45
        Me.IBSLabel159.Text = "Benutzer dürfen ELO-Dokumente im Rechnungsbuch lösen (mehrere mit ! trennen)"
        '
        'GroupBox22
        '
        Me.GroupBox22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox22.Controls.Add(Me.uteEloOAT_Stichwortliste_Werte)
        Me.GroupBox22.Controls.Add(Me.IBSLabel128)
        Me.GroupBox22.Controls.Add(Me.uteEloOAT_Stichwortliste)
        Me.GroupBox22.Controls.Add(Me.IBSLabel127)
        Me.GroupBox22.Location = New System.Drawing.Point(3, 377)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(891, 348)
        Me.GroupBox22.TabIndex = 19
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Stichwortlisten"
        '
        'uteEloOAT_Stichwortliste_Werte
        '
        Me.uteEloOAT_Stichwortliste_Werte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEloOAT_Stichwortliste_Werte.iBSAutoSelect = False
        Me.uteEloOAT_Stichwortliste_Werte.iBSFNr = 0
        Me.uteEloOAT_Stichwortliste_Werte.iBSMerkmal01 = Nothing
        Me.uteEloOAT_Stichwortliste_Werte.iBSMerkmal02 = Nothing
        Me.uteEloOAT_Stichwortliste_Werte.iBSPruefStatus = Nothing
        Me.uteEloOAT_Stichwortliste_Werte.iBSSMOD_ok = False
        Me.uteEloOAT_Stichwortliste_Werte.Location = New System.Drawing.Point(159, 66)
        Me.uteEloOAT_Stichwortliste_Werte.Name = "uteEloOAT_Stichwortliste_Werte"
        Me.uteEloOAT_Stichwortliste_Werte.OhneAktivFarbe = True
        Me.uteEloOAT_Stichwortliste_Werte.ReadOnly = True
        Me.uteEloOAT_Stichwortliste_Werte.Size = New System.Drawing.Size(720, 21)
        Me.uteEloOAT_Stichwortliste_Werte.TabIndex = 48
        Me.uteEloOAT_Stichwortliste_Werte.TabStop = False
        '
        'IBSLabel128
        '
        Me.IBSLabel128.AutoSize = True
        Me.IBSLabel128.iBSMerkmal01 = Nothing
        Me.IBSLabel128.iBSMerkmal02 = Nothing
        Me.IBSLabel128.Location = New System.Drawing.Point(22, 70)
        Me.IBSLabel128.Name = "IBSLabel128"
        Me.IBSLabel128.Size = New System.Drawing.Size(119, 13)
        Me.IBSLabel128.TabIndex = 47
        Me.IBSLabel128.Text = "Werte der Stichwortliste"
        '
        'uteEloOAT_Stichwortliste
        '
        Appearance98.Image = Global.GL.My.Resources.Resources.opts_16
        Appearance98.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance98.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton9.Appearance = Appearance98
        Me.uteEloOAT_Stichwortliste.ButtonsRight.Add(EditorButton9)
    End Sub

#End Region

End Class
