Partial Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm


    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim EditorButton25 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton26 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim EditorButton27 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton28 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("VERSION")
        Dim EditorButton46 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("DRATENEX_INTERFACE")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'uteDokuBit_ParameterAR
        '
        Me.uteDokuBit_ParameterAR.MaxLength = 100
        Me.uteDokuBit_ParameterAR.Name = "uteDokuBit_ParameterAR"
        Me.uteDokuBit_ParameterAR.ShowOverflowIndicator = True
        Me.uteDokuBit_ParameterAR.Size = New System.Drawing.Size(677, 21)
        Me.uteDokuBit_ParameterAR.TabIndex = 59
        '
        'IBSLabel125
        '
        Me.IBSLabel125.AutoSize = True
        Me.IBSLabel125.iBSMerkmal01 = Nothing
        Me.IBSLabel125.iBSMerkmal02 = Nothing
        Me.IBSLabel125.Location = New System.Drawing.Point(11, 82)
        Me.IBSLabel125.Name = "IBSLabel125"
        Me.IBSLabel125.Size = New System.Drawing.Size(174, 13)
        Me.IBSLabel125.TabIndex = 58
        Me.IBSLabel125.Text = "Aufrufparameter Eingangsrechnung"
        '
        'uteDokuBit_ParameterER
        '
        Me.uteDokuBit_ParameterER.iBSAutoSelect = True
        Me.uteDokuBit_ParameterER.iBSFNr = 0
        Me.uteDokuBit_ParameterER.iBSMerkmal01 = Nothing
        Me.uteDokuBit_ParameterER.iBSMerkmal02 = Nothing
        Me.uteDokuBit_ParameterER.iBSPruefStatus = Nothing
        Me.uteDokuBit_ParameterER.iBSSMOD_ok = False
        Me.uteDokuBit_ParameterER.Location = New System.Drawing.Point(205, 78)
        Me.uteDokuBit_ParameterER.MaxLength = 100
        Me.uteDokuBit_ParameterER.Name = "uteDokuBit_ParameterER"
        Me.uteDokuBit_ParameterER.ShowOverflowIndicator = True
        Me.uteDokuBit_ParameterER.Size = New System.Drawing.Size(677, 21)
        Me.uteDokuBit_ParameterER.TabIndex = 57
        '
        'IBSLabel124
        '
        Me.IBSLabel124.AutoSize = True
        Me.IBSLabel124.iBSMerkmal01 = Nothing
        Me.IBSLabel124.iBSMerkmal02 = Nothing
        Me.IBSLabel124.Location = New System.Drawing.Point(11, 55)
        Me.IBSLabel124.Name = "IBSLabel124"
        Me.IBSLabel124.Size = New System.Drawing.Size(76, 13)
        Me.IBSLabel124.TabIndex = 23
        Me.IBSLabel124.Text = "Aufruf DokuBit"
        '
        'uteDokuBit_Aufruf
        '
        Me.uteDokuBit_Aufruf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteDokuBit_Aufruf.iBSAutoSelect = False
        Me.uteDokuBit_Aufruf.iBSFNr = 0
        Me.uteDokuBit_Aufruf.iBSMerkmal01 = Nothing
        Me.uteDokuBit_Aufruf.iBSMerkmal02 = Nothing
        Me.uteDokuBit_Aufruf.iBSPruefStatus = Nothing
        Me.uteDokuBit_Aufruf.iBSSMOD_ok = False
        Me.uteDokuBit_Aufruf.Location = New System.Drawing.Point(108, 51)
        Me.uteDokuBit_Aufruf.Name = "uteDokuBit_Aufruf"
        Me.uteDokuBit_Aufruf.Size = New System.Drawing.Size(774, 21)
        Me.uteDokuBit_Aufruf.TabIndex = 1
        '
        'uchkDOKUBIT
        '
        Me.uchkDOKUBIT.Location = New System.Drawing.Point(14, 15)
        Me.uchkDOKUBIT.Name = "uchkDOKUBIT"
        Me.uchkDOKUBIT.Size = New System.Drawing.Size(447, 20)
        Me.uchkDOKUBIT.TabIndex = 0
        Me.uchkDOKUBIT.Text = "Anschluss Archivsystem DokuBit"
        '
        'uteDOKUBIT_Verzeichnis
        '
        Me.uteDOKUBIT_Verzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.Image = My.Resources.Resources.srch_16
        EditorButton25.Appearance = Appearance17
        EditorButton25.Key = "PFAD"
        EditorButton26.Key = "VERSION"
        EditorButton26.Text = "Elster-Version"
        EditorButton26.Visible = False
        Me.uteDOKUBIT_Verzeichnis.ButtonsRight.Add(EditorButton25)
        Me.uteDOKUBIT_Verzeichnis.ButtonsRight.Add(EditorButton26)
        Me.uteDOKUBIT_Verzeichnis.iBSAutoSelect = True
        Me.uteDOKUBIT_Verzeichnis.iBSFNr = 0
        Me.uteDOKUBIT_Verzeichnis.iBSMerkmal01 = Nothing
        Me.uteDOKUBIT_Verzeichnis.iBSMerkmal02 = Nothing
        Me.uteDOKUBIT_Verzeichnis.iBSPruefStatus = Nothing
        Me.uteDOKUBIT_Verzeichnis.iBSSMOD_ok = False
        Me.uteDOKUBIT_Verzeichnis.Location = New System.Drawing.Point(14, 192)
        Me.uteDOKUBIT_Verzeichnis.MaxLength = 256
        Me.uteDOKUBIT_Verzeichnis.Name = "uteDOKUBIT_Verzeichnis"
        Me.uteDOKUBIT_Verzeichnis.ShowOverflowIndicator = True
        Me.uteDOKUBIT_Verzeichnis.Size = New System.Drawing.Size(868, 21)
        Me.uteDOKUBIT_Verzeichnis.TabIndex = 2
        '
        'IBSLabel110
        '
        Me.IBSLabel110.AutoSize = True
        Me.IBSLabel110.iBSMerkmal01 = Nothing
        Me.IBSLabel110.iBSMerkmal02 = Nothing
        Me.IBSLabel110.Location = New System.Drawing.Point(11, 166)
        Me.IBSLabel110.Name = "IBSLabel110"
        Me.IBSLabel110.Size = New System.Drawing.Size(214, 13)
        Me.IBSLabel110.TabIndex = 19
        Me.IBSLabel110.Text = "Verzeichnis für die Ablage von CSV-Dateien"
        '
        'UltraTabPageControl28
        '
        Me.UltraTabPageControl28.Controls.Add(Me.IBSLabel114)
        Me.UltraTabPageControl28.Controls.Add(Me.uteAMAGNO_Aufruf)
        Me.UltraTabPageControl28.Controls.Add(Me.uchkAMAGNO)
        Me.UltraTabPageControl28.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl28.Name = "UltraTabPageControl28"
        Me.UltraTabPageControl28.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel114
        '
        Me.IBSLabel114.AutoSize = True
        Me.IBSLabel114.iBSMerkmal01 = Nothing
        Me.IBSLabel114.iBSMerkmal02 = Nothing
        Me.IBSLabel114.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel114.Name = "IBSLabel114"
        Me.IBSLabel114.Size = New System.Drawing.Size(85, 13)
        Me.IBSLabel114.TabIndex = 24
        Me.IBSLabel114.Text = "Aufruf AMAGNO"
        '
        'uteAMAGNO_Aufruf
        '
        Me.uteAMAGNO_Aufruf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteAMAGNO_Aufruf.iBSAutoSelect = False
        Me.uteAMAGNO_Aufruf.iBSFNr = 0
        Me.uteAMAGNO_Aufruf.iBSMerkmal01 = Nothing
        Me.uteAMAGNO_Aufruf.iBSMerkmal02 = Nothing
        Me.uteAMAGNO_Aufruf.iBSPruefStatus = Nothing
        Me.uteAMAGNO_Aufruf.iBSSMOD_ok = False
        Me.uteAMAGNO_Aufruf.Location = New System.Drawing.Point(11, 94)
        Me.uteAMAGNO_Aufruf.Name = "uteAMAGNO_Aufruf"
        Me.uteAMAGNO_Aufruf.Size = New System.Drawing.Size(871, 21)
        Me.uteAMAGNO_Aufruf.TabIndex = 23
        '
        'uchkAMAGNO
        '
        Me.uchkAMAGNO.Location = New System.Drawing.Point(14, 15)
        Me.uchkAMAGNO.Name = "uchkAMAGNO"
        Me.uchkAMAGNO.Size = New System.Drawing.Size(447, 20)
        Me.uchkAMAGNO.TabIndex = 22
        Me.uchkAMAGNO.Text = "Anschluss Archivsystem AMAGNO"
        '
        'UltraTabPageControl33
        '
        Me.UltraTabPageControl33.Controls.Add(Me.IBSLabel175)
        Me.UltraTabPageControl33.Controls.Add(Me.utePHOENIX_Parameter1)
        Me.UltraTabPageControl33.Controls.Add(Me.IBSLabel176)
        Me.UltraTabPageControl33.Controls.Add(Me.utePHOENIX_Aufruf)
        Me.UltraTabPageControl33.Controls.Add(Me.uchkPHOENIX)
        Me.UltraTabPageControl33.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl33.Name = "UltraTabPageControl33"
        Me.UltraTabPageControl33.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel175
        '
        Me.IBSLabel175.AutoSize = True
        Me.IBSLabel175.iBSMerkmal01 = Nothing
        Me.IBSLabel175.iBSMerkmal02 = Nothing
        Me.IBSLabel175.Location = New System.Drawing.Point(11, 101)
        Me.IBSLabel175.Name = "IBSLabel175"
        Me.IBSLabel175.Size = New System.Drawing.Size(91, 13)
        Me.IBSLabel175.TabIndex = 61
        Me.IBSLabel175.Text = "Aufrufparameter 1"
        '
        'utePHOENIX_Parameter1
        '
        Me.utePHOENIX_Parameter1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePHOENIX_Parameter1.iBSAutoSelect = True
        Me.utePHOENIX_Parameter1.iBSFNr = 0
        Me.utePHOENIX_Parameter1.iBSMerkmal01 = Nothing
        Me.utePHOENIX_Parameter1.iBSMerkmal02 = Nothing
        Me.utePHOENIX_Parameter1.iBSPruefStatus = Nothing
        Me.utePHOENIX_Parameter1.iBSSMOD_ok = False
        Me.utePHOENIX_Parameter1.Location = New System.Drawing.Point(108, 97)
        Me.utePHOENIX_Parameter1.MaxLength = 100
        Me.utePHOENIX_Parameter1.Name = "utePHOENIX_Parameter1"
        Me.utePHOENIX_Parameter1.ShowOverflowIndicator = True
        Me.utePHOENIX_Parameter1.Size = New System.Drawing.Size(774, 21)
        Me.utePHOENIX_Parameter1.TabIndex = 60
        '
        'IBSLabel176
        '
        Me.IBSLabel176.AutoSize = True
        Me.IBSLabel176.iBSMerkmal01 = Nothing
        Me.IBSLabel176.iBSMerkmal02 = Nothing
        Me.IBSLabel176.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel176.Name = "IBSLabel176"
        Me.IBSLabel176.Size = New System.Drawing.Size(86, 13)
        Me.IBSLabel176.TabIndex = 59
        Me.IBSLabel176.Text = "Aufruf PHOENIX"
        '
        'utePHOENIX_Aufruf
        '
        Me.utePHOENIX_Aufruf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePHOENIX_Aufruf.iBSAutoSelect = False
        Me.utePHOENIX_Aufruf.iBSFNr = 0
        Me.utePHOENIX_Aufruf.iBSMerkmal01 = Nothing
        Me.utePHOENIX_Aufruf.iBSMerkmal02 = Nothing
        Me.utePHOENIX_Aufruf.iBSPruefStatus = Nothing
        Me.utePHOENIX_Aufruf.iBSSMOD_ok = False
        Me.utePHOENIX_Aufruf.Location = New System.Drawing.Point(108, 70)
        Me.utePHOENIX_Aufruf.Name = "utePHOENIX_Aufruf"
        Me.utePHOENIX_Aufruf.Size = New System.Drawing.Size(774, 21)
        Me.utePHOENIX_Aufruf.TabIndex = 58
        '
        'uchkPHOENIX
        '
        Me.uchkPHOENIX.Location = New System.Drawing.Point(11, 22)
        Me.uchkPHOENIX.Name = "uchkPHOENIX"
        Me.uchkPHOENIX.Size = New System.Drawing.Size(447, 20)
        Me.uchkPHOENIX.TabIndex = 57
        Me.uchkPHOENIX.Text = "Anschluss Archivsystem PHOENIX"
        '
        'UltraTabPageControl31
        '
        Me.UltraTabPageControl31.Controls.Add(Me.IBSLabel165)
        Me.UltraTabPageControl31.Controls.Add(Me.uteBRIRILIO_Aufruf)
        Me.UltraTabPageControl31.Controls.Add(Me.uchkBRIRILIO)
        Me.UltraTabPageControl31.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl31.Name = "UltraTabPageControl31"
        Me.UltraTabPageControl31.Size = New System.Drawing.Size(897, 757)
        '
        'IBSLabel165
        '
        Me.IBSLabel165.AutoSize = True
        Me.IBSLabel165.iBSMerkmal01 = Nothing
        Me.IBSLabel165.iBSMerkmal02 = Nothing
        Me.IBSLabel165.Location = New System.Drawing.Point(8, 74)
        Me.IBSLabel165.Name = "IBSLabel165"
        Me.IBSLabel165.Size = New System.Drawing.Size(61, 13)
        Me.IBSLabel165.TabIndex = 27
        Me.IBSLabel165.Text = "Aufruf Bririlio"
        '
        'uteBRIRILIO_Aufruf
        '
        Me.uteBRIRILIO_Aufruf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteBRIRILIO_Aufruf.iBSAutoSelect = False
        Me.uteBRIRILIO_Aufruf.iBSFNr = 0
        Me.uteBRIRILIO_Aufruf.iBSMerkmal01 = Nothing
        Me.uteBRIRILIO_Aufruf.iBSMerkmal02 = Nothing
        Me.uteBRIRILIO_Aufruf.iBSPruefStatus = Nothing
        Me.uteBRIRILIO_Aufruf.iBSSMOD_ok = False
        Me.uteBRIRILIO_Aufruf.Location = New System.Drawing.Point(11, 94)
        Me.uteBRIRILIO_Aufruf.Name = "uteBRIRILIO_Aufruf"
        Me.uteBRIRILIO_Aufruf.Size = New System.Drawing.Size(871, 21)
        Me.uteBRIRILIO_Aufruf.TabIndex = 26
        '
        'uchkBRIRILIO
        '
        Me.uchkBRIRILIO.Location = New System.Drawing.Point(14, 15)
        Me.uchkBRIRILIO.Name = "uchkBRIRILIO"
        Me.uchkBRIRILIO.Size = New System.Drawing.Size(868, 20)
        Me.uchkBRIRILIO.TabIndex = 25
        Me.uchkBRIRILIO.Text = "Anschluss Archivsystem Bririlio (z.Z. nur in Verbindung mit SDS)"
        '
        'UltraTabPageControl26
        '
        Me.UltraTabPageControl26.Controls.Add(Me.GroupBox21)
        Me.UltraTabPageControl26.Controls.Add(Me.GroupBox18)
        Me.UltraTabPageControl26.Controls.Add(Me.btnSpeichern)
        Me.UltraTabPageControl26.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl26.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl26.Name = "UltraTabPageControl26"
        Me.UltraTabPageControl26.Size = New System.Drawing.Size(897, 757)
        '
        'GroupBox21
        '
        Me.GroupBox21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox21.Controls.Add(Me.utetabyaBEWMG_fromtabya)
        Me.GroupBox21.Controls.Add(Me.IBSLabel158)
        Me.GroupBox21.Controls.Add(Me.IBSLabel141)
        Me.GroupBox21.Controls.Add(Me.utetabyaMailAn)
        Me.GroupBox21.Controls.Add(Me.uchktabyaBEWMG_fromtabya)
        Me.GroupBox21.Controls.Add(Me.uchktabyaBEWEG_fromtabya)
        Me.GroupBox21.Controls.Add(Me.utetabyaBewegungenGNR)
        Me.GroupBox21.Controls.Add(Me.IBSLabel140)
        Me.GroupBox21.Controls.Add(Me.udtetabyaBewegungenAb)
        Me.GroupBox21.Controls.Add(Me.IBSLabel139)
        Me.GroupBox21.Controls.Add(Me.unetabyaERFKREIS)
        Me.GroupBox21.Controls.Add(Me.IBSLabel134)
        Me.GroupBox21.Controls.Add(Me.utetabyaBEW_fromtabya)
        Me.GroupBox21.Controls.Add(Me.uchktabyaBEW_fromtabya)
        Me.GroupBox21.Controls.Add(Me.utetabyaProtVerzeichnis)
        Me.GroupBox21.Controls.Add(Me.IBSLabel113)
        Me.GroupBox21.Controls.Add(Me.utetabyaGNR_totabya)
        Me.GroupBox21.Controls.Add(Me.utetabyaGNR_fromtabya)
        Me.GroupBox21.Controls.Add(Me.utetabyaBST_totabya)
        Me.GroupBox21.Controls.Add(Me.IBSLabel112)
        Me.GroupBox21.Controls.Add(Me.uchktabyaGNR_totabya)
        Me.GroupBox21.Controls.Add(Me.uchktabyaGNR_fromtabya)
        Me.GroupBox21.Controls.Add(Me.uchktabyaBST_totabya)
        Me.GroupBox21.Location = New System.Drawing.Point(2, 209)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(892, 516)
        Me.GroupBox21.TabIndex = 17
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Abgleich über Programm iBSGIOtabya"
        '
        'utetabyaBEWMG_fromtabya
        '
        Me.utetabyaBEWMG_fromtabya.iBSAutoSelect = False
        Me.utetabyaBEWMG_fromtabya.iBSFNr = 0
        Me.utetabyaBEWMG_fromtabya.iBSMerkmal01 = Nothing
        Me.utetabyaBEWMG_fromtabya.iBSMerkmal02 = Nothing
        Me.utetabyaBEWMG_fromtabya.iBSPruefStatus = Nothing
        Me.utetabyaBEWMG_fromtabya.iBSSMOD_ok = False
        Me.utetabyaBEWMG_fromtabya.Location = New System.Drawing.Point(344, 176)
        Me.utetabyaBEWMG_fromtabya.Name = "utetabyaBEWMG_fromtabya"
        Me.utetabyaBEWMG_fromtabya.OhneAktivFarbe = True
        Me.utetabyaBEWMG_fromtabya.ReadOnly = True
        Me.utetabyaBEWMG_fromtabya.Size = New System.Drawing.Size(134, 21)
        Me.utetabyaBEWMG_fromtabya.TabIndex = 36
        Me.utetabyaBEWMG_fromtabya.TabStop = False
        '
        'IBSLabel158
        '
        Me.IBSLabel158.AutoSize = True
        Me.IBSLabel158.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel158.iBSMerkmal01 = Nothing
        Me.IBSLabel158.iBSMerkmal02 = Nothing
        Me.IBSLabel158.Location = New System.Drawing.Point(127, 425)
        Me.IBSLabel158.Name = "IBSLabel158"
        Me.IBSLabel158.Size = New System.Drawing.Size(318, 13)
        Me.IBSLabel158.TabIndex = 35
        Me.IBSLabel158.Text = "(mehrere Empfänger müssen durch ; (Semikolon) getrennt werden)"
        '
        'IBSLabel141
        '
        Me.IBSLabel141.AutoSize = True
        Me.IBSLabel141.iBSMerkmal01 = Nothing
        Me.IBSLabel141.iBSMerkmal02 = Nothing
        Me.IBSLabel141.Location = New System.Drawing.Point(19, 399)
        Me.IBSLabel141.Name = "IBSLabel141"
        Me.IBSLabel141.Size = New System.Drawing.Size(41, 13)
        Me.IBSLabel141.TabIndex = 34
        Me.IBSLabel141.Text = "Mail an"
        '
        'utetabyaMailAn
        '
        Me.utetabyaMailAn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utetabyaMailAn.iBSAutoSelect = True
        Me.utetabyaMailAn.iBSFNr = 0
        Me.utetabyaMailAn.iBSMerkmal01 = Nothing
        Me.utetabyaMailAn.iBSMerkmal02 = Nothing
        Me.utetabyaMailAn.iBSPruefStatus = Nothing
        Me.utetabyaMailAn.iBSSMOD_ok = False
        Me.utetabyaMailAn.Location = New System.Drawing.Point(124, 395)
        Me.utetabyaMailAn.Name = "utetabyaMailAn"
        Me.utetabyaMailAn.Size = New System.Drawing.Size(743, 21)
        Me.utetabyaMailAn.TabIndex = 33
        '
        'uchktabyaBEWMG_fromtabya
        '
        Me.uchktabyaBEWMG_fromtabya.iBSMerkmal01 = Nothing
        Me.uchktabyaBEWMG_fromtabya.iBSMerkmal02 = Nothing
        Me.uchktabyaBEWMG_fromtabya.Location = New System.Drawing.Point(57, 177)
        Me.uchktabyaBEWMG_fromtabya.Name = "uchktabyaBEWMG_fromtabya"
        Me.uchktabyaBEWMG_fromtabya.Size = New System.Drawing.Size(111, 20)
        Me.uchktabyaBEWMG_fromtabya.TabIndex = 32
        Me.uchktabyaBEWMG_fromtabya.Text = "Mengengeräte"
        '
        'uchktabyaBEWEG_fromtabya
        '
        Me.uchktabyaBEWEG_fromtabya.iBSMerkmal01 = Nothing
        Me.uchktabyaBEWEG_fromtabya.iBSMerkmal02 = Nothing
        Me.uchktabyaBEWEG_fromtabya.Location = New System.Drawing.Point(57, 151)
        Me.uchktabyaBEWEG_fromtabya.Name = "uchktabyaBEWEG_fromtabya"
        Me.uchktabyaBEWEG_fromtabya.Size = New System.Drawing.Size(111, 20)
        Me.uchktabyaBEWEG_fromtabya.TabIndex = 31
        Me.uchktabyaBEWEG_fromtabya.Text = "Einzelgeräte"
        '
        'utetabyaBewegungenGNR
        '
        Me.utetabyaBewegungenGNR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utetabyaBewegungenGNR.iBSAutoSelect = True
        Me.utetabyaBewegungenGNR.iBSFNr = 0
        Me.utetabyaBewegungenGNR.iBSMerkmal01 = Nothing
        Me.utetabyaBewegungenGNR.iBSMerkmal02 = Nothing
        Me.utetabyaBewegungenGNR.iBSPruefStatus = Nothing
        Me.utetabyaBewegungenGNR.iBSSMOD_ok = False
        Me.utetabyaBewegungenGNR.Location = New System.Drawing.Point(94, 294)
        Me.utetabyaBewegungenGNR.Name = "utetabyaBewegungenGNR"
        Me.utetabyaBewegungenGNR.Size = New System.Drawing.Size(773, 21)
        Me.utetabyaBewegungenGNR.TabIndex = 30
        '
        'IBSLabel140
        '
        Me.IBSLabel140.AutoSize = True
        Me.IBSLabel140.iBSMerkmal01 = Nothing
        Me.IBSLabel140.iBSMerkmal02 = Nothing
        Me.IBSLabel140.Location = New System.Drawing.Point(91, 278)
        Me.IBSLabel140.Name = "IBSLabel140"
        Me.IBSLabel140.Size = New System.Drawing.Size(612, 13)
        Me.IBSLabel140.TabIndex = 29
        Me.IBSLabel140.Text = "Nur folgende Geräte bei Bewegungen übernehmen (trennen mit Semikolon ;) [muss vor " &
    "den Echtverarbeitungen entfernt werden]"
        '
        'udtetabyaBewegungenAb
        '
        Me.udtetabyaBewegungenAb.FormatString = "dd.MM.yyyy"
        Me.udtetabyaBewegungenAb.iBSAutoSelect = True
        Me.udtetabyaBewegungenAb.iBSFNr = 0
        Me.udtetabyaBewegungenAb.iBSMerkmal01 = Nothing
        Me.udtetabyaBewegungenAb.iBSMerkmal02 = Nothing
        Me.udtetabyaBewegungenAb.iBSPruefStatus = Nothing
        Me.udtetabyaBewegungenAb.iBSSMOD_ok = False
        Me.udtetabyaBewegungenAb.Location = New System.Drawing.Point(344, 242)
        Me.udtetabyaBewegungenAb.MaskInput = "dd.mm.yyyy"
        Me.udtetabyaBewegungenAb.Name = "udtetabyaBewegungenAb"
        Me.udtetabyaBewegungenAb.Size = New System.Drawing.Size(92, 21)
        Me.udtetabyaBewegungenAb.TabIndex = 28
        '
        'IBSLabel139
        '
        Me.IBSLabel139.AutoSize = True
        Me.IBSLabel139.iBSMerkmal01 = Nothing
        Me.IBSLabel139.iBSMerkmal02 = Nothing
        Me.IBSLabel139.Location = New System.Drawing.Point(91, 246)
        Me.IBSLabel139.Name = "IBSLabel139"
        Me.IBSLabel139.Size = New System.Drawing.Size(147, 13)
        Me.IBSLabel139.TabIndex = 27
        Me.IBSLabel139.Text = "Bewegungen übernehmen ab"
        '
        'unetabyaERFKREIS
        '
        Me.unetabyaERFKREIS.FormatString = "00"
        Me.unetabyaERFKREIS.iBSAutoSelect = False
        Me.unetabyaERFKREIS.iBSFNr = 0
        Me.unetabyaERFKREIS.iBSMerkmal01 = Nothing
        Me.unetabyaERFKREIS.iBSMerkmal02 = Nothing
        Me.unetabyaERFKREIS.iBSPruefStatus = Nothing
        Me.unetabyaERFKREIS.iBSSMOD_ok = False
        Me.unetabyaERFKREIS.Location = New System.Drawing.Point(344, 215)
        Me.unetabyaERFKREIS.MaskInput = "nn"
        Me.unetabyaERFKREIS.Name = "unetabyaERFKREIS"
        Me.unetabyaERFKREIS.Nullable = True
        Me.unetabyaERFKREIS.Size = New System.Drawing.Size(40, 21)
        Me.unetabyaERFKREIS.TabIndex = 26
        '
        'IBSLabel134
        '
        Me.IBSLabel134.AutoSize = True
        Me.IBSLabel134.iBSMerkmal01 = Nothing
        Me.IBSLabel134.iBSMerkmal02 = Nothing
        Me.IBSLabel134.Location = New System.Drawing.Point(91, 219)
        Me.IBSLabel134.Name = "IBSLabel134"
        Me.IBSLabel134.Size = New System.Drawing.Size(173, 13)
        Me.IBSLabel134.TabIndex = 25
        Me.IBSLabel134.Text = "Erfassungskreis für Lieferschein-Nr."
        '
        'utetabyaBEW_fromtabya
        '
        Me.utetabyaBEW_fromtabya.iBSAutoSelect = False
        Me.utetabyaBEW_fromtabya.iBSFNr = 0
        Me.utetabyaBEW_fromtabya.iBSMerkmal01 = Nothing
        Me.utetabyaBEW_fromtabya.iBSMerkmal02 = Nothing
        Me.utetabyaBEW_fromtabya.iBSPruefStatus = Nothing
        Me.utetabyaBEW_fromtabya.iBSSMOD_ok = False
        Me.utetabyaBEW_fromtabya.Location = New System.Drawing.Point(344, 150)
        Me.utetabyaBEW_fromtabya.Name = "utetabyaBEW_fromtabya"
        Me.utetabyaBEW_fromtabya.OhneAktivFarbe = True
        Me.utetabyaBEW_fromtabya.ReadOnly = True
        Me.utetabyaBEW_fromtabya.Size = New System.Drawing.Size(134, 21)
        Me.utetabyaBEW_fromtabya.TabIndex = 23
        Me.utetabyaBEW_fromtabya.TabStop = False
        '
        'uchktabyaBEW_fromtabya
        '
        Me.uchktabyaBEW_fromtabya.iBSMerkmal01 = Nothing
        Me.uchktabyaBEW_fromtabya.iBSMerkmal02 = Nothing
        Me.uchktabyaBEW_fromtabya.Location = New System.Drawing.Point(22, 124)
        Me.uchktabyaBEW_fromtabya.Name = "uchktabyaBEW_fromtabya"
        Me.uchktabyaBEW_fromtabya.Size = New System.Drawing.Size(316, 20)
        Me.uchktabyaBEW_fromtabya.TabIndex = 22
        Me.uchktabyaBEW_fromtabya.Text = "Bewegungen von dratenex abholen"
        '
        'utetabyaProtVerzeichnis
        '
        Me.utetabyaProtVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.Image = My.Resources.Resources.srch_16
        EditorButton27.Appearance = Appearance18
        EditorButton27.Key = "PFAD"
        EditorButton28.Key = "VERSION"
        EditorButton28.Text = "Elster-Version"
        EditorButton28.Visible = False
        Me.utetabyaProtVerzeichnis.ButtonsRight.Add(EditorButton27)
        Me.utetabyaProtVerzeichnis.ButtonsRight.Add(EditorButton28)
        Me.utetabyaProtVerzeichnis.iBSAutoSelect = True
        Me.utetabyaProtVerzeichnis.iBSFNr = 0
        Me.utetabyaProtVerzeichnis.iBSMerkmal01 = Nothing
        Me.utetabyaProtVerzeichnis.iBSMerkmal02 = Nothing
        Me.utetabyaProtVerzeichnis.iBSPruefStatus = Nothing
        Me.utetabyaProtVerzeichnis.iBSSMOD_ok = False
        Me.utetabyaProtVerzeichnis.Location = New System.Drawing.Point(124, 345)
        Me.utetabyaProtVerzeichnis.MaxLength = 256
        Me.utetabyaProtVerzeichnis.Name = "utetabyaProtVerzeichnis"
        Me.utetabyaProtVerzeichnis.ShowOverflowIndicator = True
        Me.utetabyaProtVerzeichnis.Size = New System.Drawing.Size(743, 21)
        Me.utetabyaProtVerzeichnis.TabIndex = 21
        '
        'IBSLabel113
        '
        Me.IBSLabel113.AutoSize = True
        Me.IBSLabel113.iBSMerkmal01 = Nothing
        Me.IBSLabel113.iBSMerkmal02 = Nothing
        Me.IBSLabel113.Location = New System.Drawing.Point(19, 349)
        Me.IBSLabel113.Name = "IBSLabel113"
        Me.IBSLabel113.Size = New System.Drawing.Size(99, 13)
        Me.IBSLabel113.TabIndex = 13
        Me.IBSLabel113.Text = "Protkoll-Verzeichnis"
        '
        'utetabyaGNR_totabya
        '
        Me.utetabyaGNR_totabya.iBSAutoSelect = False
        Me.utetabyaGNR_totabya.iBSFNr = 0
        Me.utetabyaGNR_totabya.iBSMerkmal01 = Nothing
        Me.utetabyaGNR_totabya.iBSMerkmal02 = Nothing
        Me.utetabyaGNR_totabya.iBSPruefStatus = Nothing
        Me.utetabyaGNR_totabya.iBSSMOD_ok = False
        Me.utetabyaGNR_totabya.Location = New System.Drawing.Point(344, 90)
        Me.utetabyaGNR_totabya.Name = "utetabyaGNR_totabya"
        Me.utetabyaGNR_totabya.OhneAktivFarbe = True
        Me.utetabyaGNR_totabya.ReadOnly = True
        Me.utetabyaGNR_totabya.Size = New System.Drawing.Size(134, 21)
        Me.utetabyaGNR_totabya.TabIndex = 12
        Me.utetabyaGNR_totabya.TabStop = False
        '
        'utetabyaGNR_fromtabya
        '
        Me.utetabyaGNR_fromtabya.iBSAutoSelect = False
        Me.utetabyaGNR_fromtabya.iBSFNr = 0
        Me.utetabyaGNR_fromtabya.iBSMerkmal01 = Nothing
        Me.utetabyaGNR_fromtabya.iBSMerkmal02 = Nothing
        Me.utetabyaGNR_fromtabya.iBSPruefStatus = Nothing
        Me.utetabyaGNR_fromtabya.iBSSMOD_ok = False
        Me.utetabyaGNR_fromtabya.Location = New System.Drawing.Point(344, 63)
        Me.utetabyaGNR_fromtabya.Name = "utetabyaGNR_fromtabya"
        Me.utetabyaGNR_fromtabya.OhneAktivFarbe = True
        Me.utetabyaGNR_fromtabya.ReadOnly = True
        Me.utetabyaGNR_fromtabya.Size = New System.Drawing.Size(134, 21)
        Me.utetabyaGNR_fromtabya.TabIndex = 11
        Me.utetabyaGNR_fromtabya.TabStop = False
        '
        'utetabyaBST_totabya
        '
        Me.utetabyaBST_totabya.iBSAutoSelect = False
        Me.utetabyaBST_totabya.iBSFNr = 0
        Me.utetabyaBST_totabya.iBSMerkmal01 = Nothing
        Me.utetabyaBST_totabya.iBSMerkmal02 = Nothing
        Me.utetabyaBST_totabya.iBSPruefStatus = Nothing
        Me.utetabyaBST_totabya.iBSSMOD_ok = False
        Me.utetabyaBST_totabya.Location = New System.Drawing.Point(344, 36)
        Me.utetabyaBST_totabya.Name = "utetabyaBST_totabya"
        Me.utetabyaBST_totabya.OhneAktivFarbe = True
        Me.utetabyaBST_totabya.ReadOnly = True
        Me.utetabyaBST_totabya.Size = New System.Drawing.Size(134, 21)
        Me.utetabyaBST_totabya.TabIndex = 10
        Me.utetabyaBST_totabya.TabStop = False
        '
        'IBSLabel112
        '
        Me.IBSLabel112.AutoSize = True
        Me.IBSLabel112.iBSMerkmal01 = Nothing
        Me.IBSLabel112.iBSMerkmal02 = Nothing
        Me.IBSLabel112.Location = New System.Drawing.Point(361, 0)
        Me.IBSLabel112.Name = "IBSLabel112"
        Me.IBSLabel112.Size = New System.Drawing.Size(63, 13)
        Me.IBSLabel112.TabIndex = 9
        Me.IBSLabel112.Text = "Letzter Lauf"
        '
        'uchktabyaGNR_totabya
        '
        Me.uchktabyaGNR_totabya.iBSMerkmal01 = Nothing
        Me.uchktabyaGNR_totabya.iBSMerkmal02 = Nothing
        Me.uchktabyaGNR_totabya.Location = New System.Drawing.Point(22, 90)
        Me.uchktabyaGNR_totabya.Name = "uchktabyaGNR_totabya"
        Me.uchktabyaGNR_totabya.Size = New System.Drawing.Size(316, 20)
        Me.uchktabyaGNR_totabya.TabIndex = 2
        Me.uchktabyaGNR_totabya.Text = "Geräte-Nr. (und Preis) nach dratenex übertragen"
        '
        'uchktabyaGNR_fromtabya
        '
        Me.uchktabyaGNR_fromtabya.iBSMerkmal01 = Nothing
        Me.uchktabyaGNR_fromtabya.iBSMerkmal02 = Nothing
        Me.uchktabyaGNR_fromtabya.Location = New System.Drawing.Point(22, 63)
        Me.uchktabyaGNR_fromtabya.Name = "uchktabyaGNR_fromtabya"
        Me.uchktabyaGNR_fromtabya.Size = New System.Drawing.Size(316, 20)
        Me.uchktabyaGNR_fromtabya.TabIndex = 1
        Me.uchktabyaGNR_fromtabya.Text = "Geräte von dratenex abholen"
        '
        'uchktabyaBST_totabya
        '
        Me.uchktabyaBST_totabya.iBSMerkmal01 = Nothing
        Me.uchktabyaBST_totabya.iBSMerkmal02 = Nothing
        Me.uchktabyaBST_totabya.Location = New System.Drawing.Point(22, 36)
        Me.uchktabyaBST_totabya.Name = "uchktabyaBST_totabya"
        Me.uchktabyaBST_totabya.Size = New System.Drawing.Size(316, 20)
        Me.uchktabyaBST_totabya.TabIndex = 0
        Me.uchktabyaBST_totabya.Text = "Baustellen nach dratenex übertragen"
        '
        'GroupBox18
        '
        Me.GroupBox18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox18.Controls.Add(Me.btntabyakontroolGetToken)
        Me.GroupBox18.Controls.Add(Me.utetabyakontrool)
        Me.GroupBox18.Controls.Add(Me.IBSLabel108)
        Me.GroupBox18.Controls.Add(Me.btntabyaInterfaceGetToken)
        Me.GroupBox18.Controls.Add(Me.utetabyaPassword)
        Me.GroupBox18.Controls.Add(Me.IBSLabel94)
        Me.GroupBox18.Controls.Add(Me.utetabyaUser)
        Me.GroupBox18.Controls.Add(Me.IBSLabel93)
        Me.GroupBox18.Controls.Add(Me.utetabyaInterface)
        Me.GroupBox18.Controls.Add(Me.IBSLabel92)
        Me.GroupBox18.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(892, 200)
        Me.GroupBox18.TabIndex = 16
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Zugänge"
        '
        'btntabyakontroolGetToken
        '
        Me.btntabyakontroolGetToken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btntabyakontroolGetToken.Location = New System.Drawing.Point(740, 66)
        Me.btntabyakontroolGetToken.Name = "btntabyakontroolGetToken"
        Me.btntabyakontroolGetToken.Size = New System.Drawing.Size(127, 23)
        Me.btntabyakontroolGetToken.TabIndex = 18
        Me.btntabyakontroolGetToken.Text = "GetToken kontrool"
        Me.btntabyakontroolGetToken.UseVisualStyleBackColor = True
        '
        'utetabyakontrool
        '
        Me.utetabyakontrool.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utetabyakontrool.iBSAutoSelect = True
        Me.utetabyakontrool.iBSFNr = 0
        Me.utetabyakontrool.iBSMerkmal01 = Nothing
        Me.utetabyakontrool.iBSMerkmal02 = Nothing
        Me.utetabyakontrool.iBSPruefStatus = Nothing
        Me.utetabyakontrool.iBSSMOD_ok = False
        Me.utetabyakontrool.Location = New System.Drawing.Point(127, 67)
        Me.utetabyakontrool.Name = "utetabyakontrool"
        Me.utetabyakontrool.Size = New System.Drawing.Size(589, 21)
        Me.utetabyakontrool.TabIndex = 17
        '
        'IBSLabel108
        '
        Me.IBSLabel108.AutoSize = True
        Me.IBSLabel108.iBSMerkmal01 = Nothing
        Me.IBSLabel108.iBSMerkmal02 = Nothing
        Me.IBSLabel108.Location = New System.Drawing.Point(19, 71)
        Me.IBSLabel108.Name = "IBSLabel108"
        Me.IBSLabel108.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel108.TabIndex = 16
        Me.IBSLabel108.Text = "Concriit kontrool"
        '
        'btntabyaInterfaceGetToken
        '
        Me.btntabyaInterfaceGetToken.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btntabyaInterfaceGetToken.Location = New System.Drawing.Point(740, 27)
        Me.btntabyaInterfaceGetToken.Name = "btntabyaInterfaceGetToken"
        Me.btntabyaInterfaceGetToken.Size = New System.Drawing.Size(127, 23)
        Me.btntabyaInterfaceGetToken.TabIndex = 15
        Me.btntabyaInterfaceGetToken.Text = "GetToken Interface"
        Me.btntabyaInterfaceGetToken.UseVisualStyleBackColor = True
        '
        'utetabyaPassword
        '
        Me.utetabyaPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utetabyaPassword.iBSAutoSelect = True
        Me.utetabyaPassword.iBSFNr = 0
        Me.utetabyaPassword.iBSMerkmal01 = Nothing
        Me.utetabyaPassword.iBSMerkmal02 = Nothing
        Me.utetabyaPassword.iBSPruefStatus = Nothing
        Me.utetabyaPassword.iBSSMOD_ok = False
        Me.utetabyaPassword.Location = New System.Drawing.Point(127, 147)
        Me.utetabyaPassword.Name = "utetabyaPassword"
        Me.utetabyaPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utetabyaPassword.Size = New System.Drawing.Size(211, 21)
        Me.utetabyaPassword.TabIndex = 9
        '
        'IBSLabel94
        '
        Me.IBSLabel94.AutoSize = True
        Me.IBSLabel94.iBSMerkmal01 = Nothing
        Me.IBSLabel94.iBSMerkmal02 = Nothing
        Me.IBSLabel94.Location = New System.Drawing.Point(19, 151)
        Me.IBSLabel94.Name = "IBSLabel94"
        Me.IBSLabel94.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel94.TabIndex = 8
        Me.IBSLabel94.Text = "Passwort"
        '
        'utetabyaUser
        '
        Me.utetabyaUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utetabyaUser.iBSAutoSelect = True
        Me.utetabyaUser.iBSFNr = 0
        Me.utetabyaUser.iBSMerkmal01 = Nothing
        Me.utetabyaUser.iBSMerkmal02 = Nothing
        Me.utetabyaUser.iBSPruefStatus = Nothing
        Me.utetabyaUser.iBSSMOD_ok = False
        Me.utetabyaUser.Location = New System.Drawing.Point(127, 120)
        Me.utetabyaUser.Name = "utetabyaUser"
        Me.utetabyaUser.Size = New System.Drawing.Size(211, 21)
        Me.utetabyaUser.TabIndex = 7
        '
        'IBSLabel93
        '
        Me.IBSLabel93.AutoSize = True
        Me.IBSLabel93.iBSMerkmal01 = Nothing
        Me.IBSLabel93.iBSMerkmal02 = Nothing
        Me.IBSLabel93.Location = New System.Drawing.Point(19, 124)
        Me.IBSLabel93.Name = "IBSLabel93"
        Me.IBSLabel93.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel93.TabIndex = 6
        Me.IBSLabel93.Text = "Benutzer"
        '
        'utetabyaInterface
        '
        Me.utetabyaInterface.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance29.Image = My.Resources.Resources.web_16
        Appearance29.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance29.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton46.Appearance = Appearance29
        EditorButton46.Key = "DRATENEX_INTERFACE"
        EditorButton46.Width = 25
        Me.utetabyaInterface.ButtonsRight.Add(EditorButton46)
        Me.utetabyaInterface.iBSAutoSelect = True
        Me.utetabyaInterface.iBSFNr = 0
        Me.utetabyaInterface.iBSMerkmal01 = Nothing
        Me.utetabyaInterface.iBSMerkmal02 = Nothing
        Me.utetabyaInterface.iBSPruefStatus = Nothing
        Me.utetabyaInterface.iBSSMOD_ok = False
        Me.utetabyaInterface.Location = New System.Drawing.Point(127, 28)
        Me.utetabyaInterface.Name = "utetabyaInterface"
        Me.utetabyaInterface.Size = New System.Drawing.Size(589, 21)
        Me.utetabyaInterface.TabIndex = 5
        '
        'IBSLabel92
        '
        Me.IBSLabel92.AutoSize = True
        Me.IBSLabel92.iBSMerkmal01 = Nothing
        Me.IBSLabel92.iBSMerkmal02 = Nothing
        Me.IBSLabel92.Location = New System.Drawing.Point(19, 32)
        Me.IBSLabel92.Name = "IBSLabel92"
        Me.IBSLabel92.Size = New System.Drawing.Size(87, 13)
        Me.IBSLabel92.TabIndex = 4
        Me.IBSLabel92.Text = "Concriit Interface"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(807, 731)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 14
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(726, 731)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 15
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Controls.Add(Me.grpSMTP_TestEmail)
        Me.UltraTabPageControl16.Controls.Add(Me.grpEmail)
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(897, 757)
        '
        'grpSMTP_TestEmail
        '
        Me.grpSMTP_TestEmail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSMTP_TestEmail.Controls.Add(Me.IBSuLabel2)
        Me.grpSMTP_TestEmail.Controls.Add(Me.ucboSMTP_TestAls)
        Me.grpSMTP_TestEmail.Controls.Add(Me.Label3)
        Me.grpSMTP_TestEmail.Controls.Add(Me.btnSMTP_TestSenden)
        Me.grpSMTP_TestEmail.Controls.Add(Me.uteSMTP_TestText)
        Me.grpSMTP_TestEmail.Controls.Add(Me.Label5)
        Me.grpSMTP_TestEmail.Controls.Add(Me.uteSMTP_TestBetreff)
        Me.grpSMTP_TestEmail.Controls.Add(Me.Label4)
        Me.grpSMTP_TestEmail.Controls.Add(Me.uteSMTP_TestCC)
        Me.grpSMTP_TestEmail.Controls.Add(Me.Label2)
        Me.grpSMTP_TestEmail.Controls.Add(Me.uteSMTP_TestAn)
        Me.grpSMTP_TestEmail.Controls.Add(Me.Label1)
        Me.grpSMTP_TestEmail.Location = New System.Drawing.Point(3, 299)
        Me.grpSMTP_TestEmail.Name = "grpSMTP_TestEmail"
        Me.grpSMTP_TestEmail.Size = New System.Drawing.Size(879, 426)
        Me.grpSMTP_TestEmail.TabIndex = 15
        Me.grpSMTP_TestEmail.TabStop = False
        Me.grpSMTP_TestEmail.Text = "Test-Email schreiben"
        '
        'IBSuLabel2
        '
        Appearance30.BackColor = System.Drawing.Color.Red
        Appearance30.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSuLabel2.Appearance = Appearance30
        Me.IBSuLabel2.Location = New System.Drawing.Point(482, 19)
        Me.IBSuLabel2.Name = "IBSuLabel2"
        Me.IBSuLabel2.Size = New System.Drawing.Size(224, 86)
        Me.IBSuLabel2.TabIndex = 35
        Me.IBSuLabel2.Text = "Achtung: beim Senden einer Email aus der iBS-Gela.NET werden ncht diese Zugangsda" &
    "ten verwendet, sondern die aus den 'Allgemeinen Einstellungen' der iBS-Gela.NET."
        Me.IBSuLabel2.Visible = False
        '
        'ucboSMTP_TestAls
        '
        Me.ucboSMTP_TestAls.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSMTP_TestAls.iBSMerkmal01 = Nothing
        Me.ucboSMTP_TestAls.iBSMerkmal02 = Nothing
        Me.ucboSMTP_TestAls.Location = New System.Drawing.Point(169, 19)
        Me.ucboSMTP_TestAls.Name = "ucboSMTP_TestAls"
        Me.ucboSMTP_TestAls.Size = New System.Drawing.Size(297, 22)
        Me.ucboSMTP_TestAls.TabIndex = 34
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Senden als"
        '
        'btnSMTP_TestSenden
        '
        Me.btnSMTP_TestSenden.Location = New System.Drawing.Point(169, 155)
        Me.btnSMTP_TestSenden.Name = "btnSMTP_TestSenden"
        Me.btnSMTP_TestSenden.Size = New System.Drawing.Size(84, 23)
        Me.btnSMTP_TestSenden.TabIndex = 32
        Me.btnSMTP_TestSenden.Text = "--> Senden"
        Me.btnSMTP_TestSenden.UseVisualStyleBackColor = True
        '
        'uteSMTP_TestText
        '
        Me.uteSMTP_TestText.Location = New System.Drawing.Point(169, 128)
        Me.uteSMTP_TestText.Name = "uteSMTP_TestText"
        Me.uteSMTP_TestText.ShowOverflowIndicator = True
        Me.uteSMTP_TestText.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_TestText.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Text"
        '
        'uteSMTP_TestBetreff
        '
        Me.uteSMTP_TestBetreff.Location = New System.Drawing.Point(169, 101)
        Me.uteSMTP_TestBetreff.Name = "uteSMTP_TestBetreff"
        Me.uteSMTP_TestBetreff.ShowOverflowIndicator = True
        Me.uteSMTP_TestBetreff.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_TestBetreff.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Betreff"
        '
        'uteSMTP_TestCC
        '
        Me.uteSMTP_TestCC.Location = New System.Drawing.Point(169, 74)
        Me.uteSMTP_TestCC.Name = "uteSMTP_TestCC"
        Me.uteSMTP_TestCC.ShowOverflowIndicator = True
        Me.uteSMTP_TestCC.Size = New System.Drawing.Size(297, 21)
        Me.uteSMTP_TestCC.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)

    End Sub

End Class
