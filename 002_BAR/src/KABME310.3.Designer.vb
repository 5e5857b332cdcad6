Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABME310))
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Doppelklick: Das Bild wird wieder ausgeblendet.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mengeneinheit", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Blattmenge", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung der Variablen, z.B. 'A'", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier liegt die DA11 Eingabedatei.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nächste Position anzeigen: F6-Taste oder Bild Ab", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vorige Position anzeigen: F5-Taste oder Bild Auf", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mit diesem Faktor wird die LV Menge multipliziert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Vorhandene Adressen werden überschrieben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Keine Eingabe: Es werden die Originaladressen der Eingabedatei übernommen, ansonsten eine Startadresse im Format z.B. 1234A0.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenträgernummer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die letzte Eingabe wird (ohne weitere Berechnung) angezeigt (Für große Mengenerfassung).", Infragistics.Win.ToolTipImage.Default, "Schnellerfassung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Positionsverwaltung mit dieser Position", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        '
        'PIBOX
        '
        UltraToolTipInfo39.ToolTipText = "Doppelklick: Das Bild wird wieder ausgeblendet."
        Me.UTOOLTIP.SetUltraToolTip(Me.PIBOX, UltraToolTipInfo39)
        '
        'B_ME
        '
        Appearance107.TextHAlignAsString = "Center"
        Me.B_ME.Appearance = Appearance107
        Me.B_ME.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_ME.Location = New System.Drawing.Point(368, 5)
        Me.B_ME.Name = "B_ME"
        Me.B_ME.Size = New System.Drawing.Size(77, 25)
        Me.B_ME.TabIndex = 902
        Me.B_ME.TabStop = False
        Me.B_ME.Text = "ME"
        UltraToolTipInfo40.ToolTipText = "Mengeneinheit"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ME, UltraToolTipInfo40)
        '
        'B_BL_MENGE
        '
        Appearance108.TextHAlignAsString = "Center"
        Me.B_BL_MENGE.Appearance = Appearance108
        Me.B_BL_MENGE.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_BL_MENGE.Location = New System.Drawing.Point(445, 5)
        Me.B_BL_MENGE.Name = "B_BL_MENGE"
        Me.B_BL_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.B_BL_MENGE.TabIndex = 904
        Me.B_BL_MENGE.TabStop = False
        Me.B_BL_MENGE.Text = "Blattmenge"
        UltraToolTipInfo41.ToolTipText = "Blattmenge"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BL_MENGE, UltraToolTipInfo41)
        '
        'B_V01
        '
        Appearance109.TextHAlignAsString = "Center"
        Me.B_V01.Appearance = Appearance109
        Me.B_V01.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_V01.Location = New System.Drawing.Point(8, 152)
        Me.B_V01.Name = "B_V01"
        Me.B_V01.Size = New System.Drawing.Size(80, 25)
        Me.B_V01.TabIndex = 906
        Me.B_V01.Text = "Wert 1"
        UltraToolTipInfo42.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_V01, UltraToolTipInfo42)
        '
        'B_V02
        '
        Appearance110.TextHAlignAsString = "Center"
        Me.B_V02.Appearance = Appearance110
        Me.B_V02.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_V02.Location = New System.Drawing.Point(108, 152)
        Me.B_V02.Name = "B_V02"
        Me.B_V02.Size = New System.Drawing.Size(80, 25)
        Me.B_V02.TabIndex = 907
        Me.B_V02.Text = "Wert 2"
        UltraToolTipInfo43.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_V02, UltraToolTipInfo43)
        '
        'B_V03
        '
        Appearance111.TextHAlignAsString = "Center"
        Me.B_V03.Appearance = Appearance111
        Me.B_V03.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_V03.Location = New System.Drawing.Point(208, 152)
        Me.B_V03.Name = "B_V03"
        Me.B_V03.Size = New System.Drawing.Size(80, 25)
        Me.B_V03.TabIndex = 908
        Me.B_V03.Text = "Wert 3"
        UltraToolTipInfo44.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_V03, UltraToolTipInfo44)
        '
        'B_V04
        '
        Appearance112.TextHAlignAsString = "Center"
        Me.B_V04.Appearance = Appearance112
        Me.B_V04.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_V04.Location = New System.Drawing.Point(308, 152)
        Me.B_V04.Name = "B_V04"
        Me.B_V04.Size = New System.Drawing.Size(80, 25)
        Me.B_V04.TabIndex = 909
        Me.B_V04.Text = "Wert 4"
        UltraToolTipInfo45.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_V04, UltraToolTipInfo45)
        '
        'B_V05
        '
        Appearance10.TextHAlignAsString = "Center"
        Me.B_V05.Appearance = Appearance10
        Me.B_V05.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_V05.Location = New System.Drawing.Point(408, 152)
        Me.B_V05.Name = "B_V05"
        Me.B_V05.Size = New System.Drawing.Size(80, 25)
        Me.B_V05.TabIndex = 910
        Me.B_V05.Text = "Wert 5"
        UltraToolTipInfo46.ToolTipText = "Bezeichnung der Variablen, z.B. 'A'"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_V05, UltraToolTipInfo46)
        '
        'DA11_B_EIN
        '
        Me.DA11_B_EIN.Image = Global.BAR.My.Resources.Resources.srch_16
        Me.DA11_B_EIN.Location = New System.Drawing.Point(337, 26)
        Me.DA11_B_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_B_EIN.Name = "DA11_B_EIN"
        Me.DA11_B_EIN.Size = New System.Drawing.Size(36, 25)
        Me.DA11_B_EIN.TabIndex = 846
        UltraToolTipInfo47.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.DA11_B_EIN, UltraToolTipInfo47)
        Me.DA11_B_EIN.UseVisualStyleBackColor = True
        '
        'DA11_EIN
        '
        Me.DA11_EIN.AutoSize = False
        Me.DA11_EIN.iBSAutoSelect = False
        Me.DA11_EIN.iBSFNr = 0
        Me.DA11_EIN.iBSMerkmal01 = Nothing
        Me.DA11_EIN.iBSMerkmal02 = Nothing
        Me.DA11_EIN.iBSPruefStatus = Nothing
        Me.DA11_EIN.iBSSMOD_ok = False
        Me.DA11_EIN.Location = New System.Drawing.Point(129, 26)
        Me.DA11_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_EIN.MaxLength = 255
        Me.DA11_EIN.Name = "DA11_EIN"
        Me.DA11_EIN.Size = New System.Drawing.Size(208, 25)
        Me.DA11_EIN.TabIndex = 845
        UltraToolTipInfo48.ToolTipText = "Hier liegt die DA11 Eingabedatei."
        Me.UTOOLTIP.SetUltraToolTip(Me.DA11_EIN, UltraToolTipInfo48)
        Me.DA11_EIN.WordWrap = False
        '
        'DD_KTR
        '
        Me.DD_KTR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KTR.FormattingEnabled = True
        Me.DD_KTR.Location = New System.Drawing.Point(489, 152)
        Me.DD_KTR.MaxLength = 255
        Me.DD_KTR.Name = "DD_KTR"
        Me.DD_KTR.Size = New System.Drawing.Size(247, 21)
        Me.DD_KTR.TabIndex = 911
        UltraToolTipInfo49.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
        UltraToolTipInfo49.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KTR, UltraToolTipInfo49)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(792, 917)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(100, 25)
        Me.F6.TabIndex = 305
        Me.F6.Text = "F6: OZ +"
        UltraToolTipInfo50.ToolTipText = "Nächste Position anzeigen: F6-Taste oder Bild Ab"
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo50)
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(692, 917)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(100, 25)
        Me.F5.TabIndex = 304
        Me.F5.Text = "F5: OZ -"
        UltraToolTipInfo51.ToolTipText = "Vorige Position anzeigen: F5-Taste oder Bild Auf"
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo51)
        '
        'GB_FAK_FAK
        '
        Me.GB_FAK_FAK.AutoSize = False
        Me.GB_FAK_FAK.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_FAK_FAK.iBSAutoSelect = True
        Me.GB_FAK_FAK.iBSFNr = 0
        Me.GB_FAK_FAK.iBSMerkmal01 = Nothing
        Me.GB_FAK_FAK.iBSMerkmal02 = Nothing
        Me.GB_FAK_FAK.iBSPruefStatus = Nothing
        Me.GB_FAK_FAK.iBSSMOD_ok = False
        Me.GB_FAK_FAK.Location = New System.Drawing.Point(76, 101)
        Me.GB_FAK_FAK.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_FAK.MaxLength = 10
        Me.GB_FAK_FAK.Name = "GB_FAK_FAK"
        Me.GB_FAK_FAK.Size = New System.Drawing.Size(120, 25)
        Me.GB_FAK_FAK.TabIndex = 849
        UltraToolTipInfo52.ToolTipText = "Mit diesem Faktor wird die LV Menge multipliziert"
        Me.UTOOLTIP.SetUltraToolTip(Me.GB_FAK_FAK, UltraToolTipInfo52)
        '
        'CB_ADR_UEB
        '
        Me.CB_ADR_UEB.iBSMerkmal01 = Nothing
        Me.CB_ADR_UEB.iBSMerkmal02 = Nothing
        Me.CB_ADR_UEB.Location = New System.Drawing.Point(9, 104)
        Me.CB_ADR_UEB.Name = "CB_ADR_UEB"
        Me.CB_ADR_UEB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ADR_UEB.Size = New System.Drawing.Size(220, 20)
        Me.CB_ADR_UEB.TabIndex = 851
        Me.CB_ADR_UEB.Text = "Adressen überschreiben"
        UltraToolTipInfo53.ToolTipText = "Aktiviert: Vorhandene Adressen werden überschrieben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ADR_UEB, UltraToolTipInfo53)
        Me.CB_ADR_UEB.UseVisualStyleBackColor = True
        '
        'DA11_ADR
        '
        Me.DA11_ADR.AutoSize = False
        Me.DA11_ADR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DA11_ADR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DA11_ADR.iBSAutoSelect = True
        Me.DA11_ADR.iBSFNr = 0
        Me.DA11_ADR.iBSMerkmal01 = Nothing
        Me.DA11_ADR.iBSMerkmal02 = Nothing
        Me.DA11_ADR.iBSPruefStatus = Nothing
        Me.DA11_ADR.iBSSMOD_ok = False
        Me.DA11_ADR.Location = New System.Drawing.Point(129, 76)
        Me.DA11_ADR.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_ADR.MaxLength = 6
        Me.DA11_ADR.Name = "DA11_ADR"
        Me.DA11_ADR.Size = New System.Drawing.Size(100, 25)
        Me.DA11_ADR.TabIndex = 849
        UltraToolTipInfo54.ToolTipText = "Keine Eingabe: Es werden die Originaladressen der Eingabedatei übernommen, ansons" &
    "ten eine Startadresse im Format z.B. 1234A0."
        Me.UTOOLTIP.SetUltraToolTip(Me.DA11_ADR, UltraToolTipInfo54)
        '
        'DA11_KTR
        '
        Me.DA11_KTR.AutoSize = False
        Me.DA11_KTR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DA11_KTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DA11_KTR.iBSAutoSelect = True
        Me.DA11_KTR.iBSFNr = 0
        Me.DA11_KTR.iBSMerkmal01 = Nothing
        Me.DA11_KTR.iBSMerkmal02 = Nothing
        Me.DA11_KTR.iBSPruefStatus = Nothing
        Me.DA11_KTR.iBSSMOD_ok = False
        Me.DA11_KTR.Location = New System.Drawing.Point(129, 124)
        Me.DA11_KTR.Margin = New System.Windows.Forms.Padding(4)
        Me.DA11_KTR.MaxLength = 10
        Me.DA11_KTR.Name = "DA11_KTR"
        Me.DA11_KTR.Size = New System.Drawing.Size(100, 25)
        Me.DA11_KTR.TabIndex = 852
        UltraToolTipInfo55.ToolTipText = "Kostenträgernummer"
        Me.UTOOLTIP.SetUltraToolTip(Me.DA11_KTR, UltraToolTipInfo55)
        '
        'CB_OFF
        '
        Me.CB_OFF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_OFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CB_OFF.iBSMerkmal01 = Nothing
        Me.CB_OFF.iBSMerkmal02 = Nothing
        Me.CB_OFF.Location = New System.Drawing.Point(45, 917)
        Me.CB_OFF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_OFF.Name = "CB_OFF"
        Me.CB_OFF.Size = New System.Drawing.Size(20, 25)
        Me.CB_OFF.TabIndex = 313
        Me.CB_OFF.Text = "Schnellerfassung"
        UltraToolTipInfo56.ToolTipText = "Aktiviert: Die letzte Eingabe wird (ohne weitere Berechnung) angezeigt (Für große" &
    " Mengenerfassung)."
        UltraToolTipInfo56.ToolTipTitle = "Schnellerfassung"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_OFF, UltraToolTipInfo56)
        Me.CB_OFF.UseVisualStyleBackColor = False
        '
        'B_113
        '
        Appearance11.Image = Global.BAR.My.Resources.Resources.cart_24
        Appearance11.TextHAlignAsString = "Center"
        Me.B_113.Appearance = Appearance11
        Me.B_113.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_113.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_113.Location = New System.Drawing.Point(328, 5)
        Me.B_113.Name = "B_113"
        Me.B_113.Size = New System.Drawing.Size(40, 25)
        Me.B_113.TabIndex = 917
        Me.B_113.TabStop = False
        UltraToolTipInfo57.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo57.ToolTipText = "Aufrufen der Positionsverwaltung mit dieser Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_113, UltraToolTipInfo57)
        '
        'KURZ
        '
        Appearance12.BackColor = System.Drawing.Color.White
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance12
        Me.KURZ.AutoSize = False
        Me.KURZ.BackColor = System.Drawing.Color.White
        Me.KURZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KURZ.iBSAutoSelect = False
        Me.KURZ.iBSFNr = 0
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(0, 0)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.Multiline = True
        Me.KURZ.Name = "KURZ"
        Me.KURZ.Size = New System.Drawing.Size(194, 68)
        Me.KURZ.TabIndex = 256
        UltraToolTipInfo58.ToolTipTextFormatted = "Eine Textänderung mit <span style=""font-weight:bold; text-decoration:underline;"">" &
    "F8</span> speichern!"
        Me.UTOOLTIP.SetUltraToolTip(Me.KURZ, UltraToolTipInfo58)
        '
        'DD_TERM
        '
        Me.DD_TERM.AutoSize = False
        Me.DD_TERM.iBSMerkmal01 = Nothing
        Me.DD_TERM.iBSMerkmal02 = Nothing
        Me.DD_TERM.Location = New System.Drawing.Point(518, 99)
        Me.DD_TERM.MaxLength = 228
        Me.DD_TERM.Name = "DD_TERM"
        Me.DD_TERM.Size = New System.Drawing.Size(120, 25)
        Me.DD_TERM.TabIndex = 918
        UltraToolTipInfo59.ToolTipTextFormatted = "Rechenansatz, max. 228 Stellen [*=Kommentar, H=Hilfsrechenzeile, Z=Zwischensumme" &
    ", P=Positionssumme]<br/>[#xx=Formel xx aufrufen.]<br/>[+1,+2...=Benutzertext 1,2,." &
    "..,9 aufrufen]<br/>"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_TERM, UltraToolTipInfo59)
        Me.DD_TERM.Visible = False
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(119, 917)
        Me.SUEIN.MaxLength = 9
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(120, 25)
        Me.SUEIN.TabIndex = 315
        UltraToolTipInfo60.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo60)
        Me.SUEIN.Visible = False
        '
        'BLATT
        '
        Me.BLATT.AutoSize = False
        Me.BLATT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLATT.iBSAutoSelect = True
        Me.BLATT.iBSFNr = 0
        Me.BLATT.iBSMerkmal01 = Nothing
        Me.BLATT.iBSMerkmal02 = Nothing
        Me.BLATT.iBSPruefStatus = Nothing
        Me.BLATT.iBSSMOD_ok = False
        Me.BLATT.Location = New System.Drawing.Point(8, 127)
        Me.BLATT.Margin = New System.Windows.Forms.Padding(4)
        Me.BLATT.MaxLength = 10
        Me.BLATT.Name = "BLATT"
        Me.BLATT.Size = New System.Drawing.Size(80, 25)
        Me.BLATT.TabIndex = 20
        UltraToolTipInfo61.ToolTipTextFormatted = "Aktuelles Aufmaßblatt"
        Me.UTOOLTIP.SetUltraToolTip(Me.BLATT, UltraToolTipInfo61)
        '
        'BL_MENGE
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.BL_MENGE.Appearance = Appearance13
        Me.BL_MENGE.AutoSize = False
        Me.BL_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BL_MENGE.Location = New System.Drawing.Point(445, 30)
        Me.BL_MENGE.Name = "BL_MENGE"
        Me.BL_MENGE.ReadOnly = True
        Me.BL_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.BL_MENGE.TabIndex = 871
        UltraToolTipInfo62.ToolTipTextFormatted = "Menge des momentan aktuellen Aufmaßblattes."
        Me.UTOOLTIP.SetUltraToolTip(Me.BL_MENGE, UltraToolTipInfo62)
        Me.BL_MENGE.WordWrap = False
        '
        'B_TERM
        '
        Me.B_TERM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.TextHAlignAsString = "Center"
        Me.B_TERM.Appearance = Appearance14
        Me.B_TERM.ButtonStyle = Infragistics.Win.UIElementButtonStyle.[Default]
        Me.B_TERM.Location = New System.Drawing.Point(328, 99)
        Me.B_TERM.Name = "B_TERM"
        Me.B_TERM.Size = New System.Drawing.Size(328, 25)
        Me.B_TERM.TabIndex = 878
        Me.B_TERM.TabStop = False
        Me.B_TERM.Text = "Ansatz"
        '
        'MEANZ
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MEANZ.DisplayLayout.Appearance = Appearance15
        Me.MEANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MEANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.MEANZ.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MEANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.MEANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MEANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.MEANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MEANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MEANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MEANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.MEANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MEANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.MEANZ.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MEANZ.DisplayLayout.Override.CellAppearance = Appearance22
        Me.MEANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.MEANZ.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.MEANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.MEANZ.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.MEANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MEANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.MEANZ.DisplayLayout.Override.RowAppearance = Appearance25
        Me.MEANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MEANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.MEANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MEANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MEANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MEANZ.iBSHilfe_Einsprung = Nothing
        Me.MEANZ.iBSMerkmal01 = Nothing
        Me.MEANZ.iBSMerkmal02 = Nothing
        Me.MEANZ.Location = New System.Drawing.Point(0, 0)
        Me.MEANZ.Name = "MEANZ"
        Me.MEANZ.Size = New System.Drawing.Size(452, 399)
        Me.MEANZ.TabIndex = 820
        Me.MEANZ.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(5, 100)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1256, 815)
        Me.Panel1.TabIndex = 296
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_HL2)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_VRE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1254, 813)
        Me.SPLITTER_VER.SplitterDistance = 399
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'SPLITTER_HL2
        '
        Me.SPLITTER_HL2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HL2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HL2.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HL2.Name = "SPLITTER_HL2"
        Me.SPLITTER_HL2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HL2.Panel1
        '
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.FIANZ)
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.GB_FAK)
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.OZANZ)
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.GB_DA11)
        Me.SPLITTER_HL2.Panel1.Controls.Add(Me.DRANZ)
        '
        'SPLITTER_HL2.Panel2
        '
        Me.SPLITTER_HL2.Panel2.Controls.Add(Me.SPLITTER_HL3)
        Me.SPLITTER_HL2.Size = New System.Drawing.Size(399, 813)
        Me.SPLITTER_HL2.SplitterDistance = 600
        Me.SPLITTER_HL2.TabIndex = 501
        '
        'FIANZ
        '
        Me.FIANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FIANZ.DisplayLayout.Appearance = Appearance27
        Me.FIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.FIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.FIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.FIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FIANZ.DisplayLayout.Override.CellAppearance = Appearance34
        Me.FIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.FIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.FIANZ.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.FIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.FIANZ.DisplayLayout.Override.RowAppearance = Appearance37
        Me.FIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.FIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FIANZ.iBSHilfe_Einsprung = Nothing
        Me.FIANZ.iBSMerkmal01 = Nothing
        Me.FIANZ.iBSMerkmal02 = Nothing
        Me.FIANZ.Location = New System.Drawing.Point(175, 196)
        Me.FIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FIANZ.Name = "FIANZ"
        Me.FIANZ.Size = New System.Drawing.Size(202, 127)
        Me.FIANZ.TabIndex = 847
        Me.FIANZ.Visible = False
        '
        'GB_FAK
        '
        Me.GB_FAK.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.etchedSolid
        Me.GB_FAK.Controls.Add(Me.GB_FAK_BTX)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_BNR)
        Me.GB_FAK.Controls.Add(Me.IBSLabel6)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_POS_BIS)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST1_BIS)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST2_BIS)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST3_BIS)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST4_BIS)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST5_BIS)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_POS_VON)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST1_VON)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST2_VON)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST3_VON)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST4_VON)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_ST5_VON)
        Me.GB_FAK.Controls.Add(Me.IBSLabel3)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_FAK)
        Me.GB_FAK.Controls.Add(Me.IBSLabel4)
        Me.GB_FAK.Controls.Add(Me.IBSLabel5)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_AB)
        Me.GB_FAK.Controls.Add(Me.GB_FAK_OK)
        Me.GB_FAK.iBSHilfe_Einsprung = Nothing
        Me.GB_FAK.iBSMerkmal01 = Nothing
        Me.GB_FAK.iBSMerkmal02 = Nothing
        Me.GB_FAK.Location = New System.Drawing.Point(221, 347)
        Me.GB_FAK.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK.Name = "GB_FAK"
        Me.GB_FAK.Size = New System.Drawing.Size(155, 230)
        Me.GB_FAK.TabIndex = 846
        Me.GB_FAK.Text = "LV Menge-->Fakturmenge"
        '
        'GB_FAK_BTX
        '
        Me.GB_FAK_BTX.AutoSize = False
        Me.GB_FAK_BTX.iBSAutoSelect = False
        Me.GB_FAK_BTX.iBSFNr = 0
        Me.GB_FAK_BTX.iBSMerkmal01 = Nothing
        Me.GB_FAK_BTX.iBSMerkmal02 = Nothing
        Me.GB_FAK_BTX.iBSPruefStatus = Nothing
        Me.GB_FAK_BTX.iBSSMOD_ok = False
        Me.GB_FAK_BTX.Location = New System.Drawing.Point(196, 76)
        Me.GB_FAK_BTX.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_BTX.MaxLength = 55
        Me.GB_FAK_BTX.Name = "GB_FAK_BTX"
        Me.GB_FAK_BTX.Size = New System.Drawing.Size(200, 25)
        Me.GB_FAK_BTX.TabIndex = 865
        Me.GB_FAK_BTX.WordWrap = False
        '
        'GB_FAK_BNR
        '
        Me.GB_FAK_BNR.AutoSize = False
        Me.GB_FAK_BNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_BNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_FAK_BNR.iBSAutoSelect = False
        Me.GB_FAK_BNR.iBSFNr = 0
        Me.GB_FAK_BNR.iBSMerkmal01 = Nothing
        Me.GB_FAK_BNR.iBSMerkmal02 = Nothing
        Me.GB_FAK_BNR.iBSPruefStatus = Nothing
        Me.GB_FAK_BNR.iBSSMOD_ok = False
        Me.GB_FAK_BNR.Location = New System.Drawing.Point(76, 76)
        Me.GB_FAK_BNR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_BNR.MaxLength = 10
        Me.GB_FAK_BNR.Name = "GB_FAK_BNR"
        Me.GB_FAK_BNR.Size = New System.Drawing.Size(120, 25)
        Me.GB_FAK_BNR.TabIndex = 864
        Me.GB_FAK_BNR.WordWrap = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 76)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(70, 25)
        Me.IBSLabel6.TabIndex = 863
        Me.IBSLabel6.Text = "Blatt"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_FAK_POS_BIS
        '
        Me.GB_FAK_POS_BIS.AutoSize = False
        Me.GB_FAK_POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GB_FAK_POS_BIS.iBSAutoSelect = False
        Me.GB_FAK_POS_BIS.iBSFNr = 0
        Me.GB_FAK_POS_BIS.iBSMerkmal01 = Nothing
        Me.GB_FAK_POS_BIS.iBSMerkmal02 = Nothing
        Me.GB_FAK_POS_BIS.iBSPruefStatus = Nothing
        Me.GB_FAK_POS_BIS.iBSSMOD_ok = False
        Me.GB_FAK_POS_BIS.Location = New System.Drawing.Point(276, 51)
        Me.GB_FAK_POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK_POS_BIS.MaxLength = 8
    End Sub
End Class
