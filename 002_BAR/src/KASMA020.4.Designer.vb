Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASMA020))
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nach dem Kopieren wird der Quellsatz gelöscht!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren der angezeigten TL in diese hier eingegebene Nummer. Dann mit 'Enter' a" & _
                "uslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Um diese Zahl wird die Nummer nach dem Anklicken von '+' automatisch e" & _
                "rhöht.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuen Satz mit der aktuellen Nummer +angegebener Schrittweite anlegen oder Numme" & _
                "r eingeben und mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Auf Grund der Stammdatenmaske [-->Programme] wird die Struktur der Daten da" & _
                "rgestellt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter ode" & _
                "r Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem" & _
                " Schema: Beginnt mit...", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Suchbegriff bezieht sich auf den Anfang [Beginnt mit...] ", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        '
        'RAB_PRO
        '
        Me.RAB_PRO.MaskInput = "-nnn,nnn,nnn.nn"
        Me.RAB_PRO.Name = "RAB_PRO"
        Me.RAB_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.RAB_PRO.Size = New System.Drawing.Size(120, 25)
        Me.RAB_PRO.TabIndex = 6
        Me.RAB_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'KPREIS
        '
        Me.KPREIS.AutoSize = False
        Me.KPREIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KPREIS.iBSAutoSelect = True
        Me.KPREIS.iBSFNr = 0
        Me.KPREIS.iBSMerkmal01 = Nothing
        Me.KPREIS.iBSMerkmal02 = Nothing
        Me.KPREIS.iBSPruefStatus = Nothing
        Me.KPREIS.iBSSMOD_ok = False
        Me.KPREIS.Location = New System.Drawing.Point(141, 68)
        Me.KPREIS.MaskInput = "-nnn,nnn,nnn.nn"
        Me.KPREIS.Name = "KPREIS"
        Me.KPREIS.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KPREIS.Size = New System.Drawing.Size(120, 25)
        Me.KPREIS.TabIndex = 3
        Me.KPREIS.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 118)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(121, 25)
        Me.IBSLabel5.TabIndex = 340
        Me.IBSLabel5.Text = "Rabatt €"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 93)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(121, 25)
        Me.IBSLabel4.TabIndex = 338
        Me.IBSLabel4.Text = "Rabatt %"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SAKO_Label
        '
        Me.SAKO_Label.iBSMerkmal01 = Nothing
        Me.SAKO_Label.iBSMerkmal02 = Nothing
        Me.SAKO_Label.Location = New System.Drawing.Point(9, 68)
        Me.SAKO_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SAKO_Label.Name = "SAKO_Label"
        Me.SAKO_Label.Size = New System.Drawing.Size(121, 25)
        Me.SAKO_Label.TabIndex = 336
        Me.SAKO_Label.Text = "EK €/ME"
        Me.SAKO_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(9, 421)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel19.TabIndex = 303
        Me.IBSLabel19.Text = "Kommentar"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOM
        '
        Me.KOM.AutoSize = False
        Me.KOM.iBSAutoSelect = True
        Me.KOM.iBSFNr = 0
        Me.KOM.iBSMerkmal01 = Nothing
        Me.KOM.iBSMerkmal02 = Nothing
        Me.KOM.iBSPruefStatus = Nothing
        Me.KOM.iBSSMOD_ok = False
        Me.KOM.Location = New System.Drawing.Point(141, 421)
        Me.KOM.Margin = New System.Windows.Forms.Padding(4)
        Me.KOM.Multiline = True
        Me.KOM.Name = "KOM"
        Me.KOM.Size = New System.Drawing.Size(480, 68)
        Me.KOM.TabIndex = 18
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 16)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KBEZ
        '
        Me.KBEZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KBEZ.AutoSize = False
        Me.KBEZ.iBSAutoSelect = True
        Me.KBEZ.iBSFNr = 0
        Me.KBEZ.iBSMerkmal01 = Nothing
        Me.KBEZ.iBSMerkmal02 = Nothing
        Me.KBEZ.iBSPruefStatus = Nothing
        Me.KBEZ.iBSSMOD_ok = False
        Me.KBEZ.Location = New System.Drawing.Point(141, 16)
        Me.KBEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KBEZ.MaxLength = 80
        Me.KBEZ.Name = "KBEZ"
        Me.KBEZ.Size = New System.Drawing.Size(477, 25)
        Me.KBEZ.TabIndex = 2
        Me.KBEZ.WordWrap = False
        '
        'GB_MA_NR
        '
        Me.GB_MA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_MA_NR.Controls.Add(Me.CB_LOE)
        Me.GB_MA_NR.Controls.Add(Me.H_COPY)
        Me.GB_MA_NR.Controls.Add(Me.SCHRITT)
        Me.GB_MA_NR.Controls.Add(Me.B_NEU)
        Me.GB_MA_NR.Controls.Add(Me.LB_KATALOG)
        Me.GB_MA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_MA_NR.Controls.Add(Me.LB_Nummer)
        Me.GB_MA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_MA_NR.iBSMerkmal01 = Nothing
        Me.GB_MA_NR.iBSMerkmal02 = Nothing
        Me.GB_MA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_MA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_MA_NR.Name = "GB_MA_NR"
        Me.GB_MA_NR.Size = New System.Drawing.Size(594, 58)
        Me.GB_MA_NR.TabIndex = 290
        '
        'CB_LOE
        '
        Me.CB_LOE.iBSMerkmal01 = Nothing
        Me.CB_LOE.iBSMerkmal02 = Nothing
        Me.CB_LOE.Location = New System.Drawing.Point(523, 25)
        Me.CB_LOE.Name = "CB_LOE"
        Me.CB_LOE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LOE.Size = New System.Drawing.Size(20, 20)
        Me.CB_LOE.TabIndex = 830
        Me.CB_LOE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo10.ToolTipText = "Nach dem Kopieren wird der Quellsatz gelöscht!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LOE, UltraToolTipInfo10)
        Me.CB_LOE.UseVisualStyleBackColor = True
        '
        'H_COPY
        '
        Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.H_COPY.Appearance = Appearance40
        Me.H_COPY.AutoSize = False
        Me.H_COPY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.H_COPY.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_COPY.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_COPY.iBSAutoSelect = True
        Me.H_COPY.iBSFNr = 0
        Me.H_COPY.iBSMerkmal01 = Nothing
        Me.H_COPY.iBSMerkmal02 = Nothing
        Me.H_COPY.iBSPruefStatus = Nothing
        Me.H_COPY.iBSSMOD_ok = False
        Me.H_COPY.Location = New System.Drawing.Point(378, 20)
        Me.H_COPY.Margin = New System.Windows.Forms.Padding(4)
        Me.H_COPY.MaxLength = 15
        Me.H_COPY.Name = "H_COPY"
        Me.H_COPY.Size = New System.Drawing.Size(145, 25)
        Me.H_COPY.TabIndex = 829
        UltraToolTipInfo11.ToolTipText = "Kopieren der angezeigten TL in diese hier eingegebene Nummer. Dann mit 'Enter' a" & _
            "uslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_COPY, UltraToolTipInfo11)
        Me.H_COPY.WordWrap = False
        '
        'SCHRITT
        '
        Me.SCHRITT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCHRITT.Location = New System.Drawing.Point(322, 22)
        Me.SCHRITT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SCHRITT.Name = "SCHRITT"
        Me.SCHRITT.Size = New System.Drawing.Size(50, 19)
        Me.SCHRITT.TabIndex = 392
        UltraToolTipInfo12.ToolTipText = "Um diese Zahl wird die Nummer nach dem Anklicken von '+' automatisch erhöht."
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHRITT, UltraToolTipInfo12)
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(286, 20)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 391
        UltraToolTipInfo13.ToolTipText = "Neuen Satz mit der aktuellen Nummer +angegebener Schrittweite anlegen oder Numme" & _
            "r eingeben und mit Enter auslösen."
        UltraToolTipInfo13.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo13)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'LB_KATALOG
        '
        Me.LB_KATALOG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_KATALOG.ForeColor = System.Drawing.Color.Blue
        Me.LB_KATALOG.iBSMerkmal01 = Nothing
        Me.LB_KATALOG.iBSMerkmal02 = Nothing
        Me.LB_KATALOG.Location = New System.Drawing.Point(380, 15)
        Me.LB_KATALOG.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_KATALOG.Name = "LB_KATALOG"
        Me.LB_KATALOG.Size = New System.Drawing.Size(240, 25)
        Me.LB_KATALOG.TabIndex = 390
        Me.LB_KATALOG.Text = "Katalog"
        Me.LB_KATALOG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 20)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 15
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(145, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo14.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo14)
        Me.H_NUMMER.WordWrap = False
        '
        'LB_Nummer
        '
        Me.LB_Nummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Nummer.ForeColor = System.Drawing.Color.Blue
        Me.LB_Nummer.iBSMerkmal01 = Nothing
        Me.LB_Nummer.iBSMerkmal02 = Nothing
        Me.LB_Nummer.Location = New System.Drawing.Point(9, 20)
        Me.LB_Nummer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Nummer.Name = "LB_Nummer"
        Me.LB_Nummer.Size = New System.Drawing.Size(129, 25)
        Me.LB_Nummer.TabIndex = 293
        Me.LB_Nummer.Text = "Nummer"
        Me.LB_Nummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(30, 645)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(47, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(447, 645)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(120, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo15.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo15)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(567, 645)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(120, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo9.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo9)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1047, 645)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(120, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(327, 645)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(120, 25)
        Me.F2.TabIndex = 334
        Me.F2.Text = "F2: Struktur Ein"
        UltraToolTipInfo2.ToolTipText = "Auf Grund der Stammdatenmaske [-->Programme] wird die Struktur der Daten dargest" & _
            "ellt."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo2)
        '
        'SUEIN
        '
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(224, 26)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(250, 25)
        Me.SUEIN.TabIndex = 40
        UltraToolTipInfo7.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder " & _
            "Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem S" & _
            "chema: Beginnt mit..."
        UltraToolTipInfo7.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo7)
        Me.SUEIN.WordWrap = False
        '
        'CB_SUEIN
        '
        Me.CB_SUEIN.iBSMerkmal01 = Nothing
        Me.CB_SUEIN.iBSMerkmal02 = Nothing
        Me.CB_SUEIN.Location = New System.Drawing.Point(1, 645)
        Me.CB_SUEIN.Name = "CB_SUEIN"
        Me.CB_SUEIN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SUEIN.Size = New System.Drawing.Size(22, 25)
        Me.CB_SUEIN.TabIndex = 823
        Me.CB_SUEIN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Der Suchbegriff bezieht sich auf den Anfang [Beginnt mit...] "
        UltraToolTipInfo8.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SUEIN, UltraToolTipInfo8)
        Me.CB_SUEIN.UseVisualStyleBackColor = True
        Me.CB_SUEIN.Visible = False
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(207, 645)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(120, 25)
        Me.F1.TabIndex = 824
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo6.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo6)
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(927, 645)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(120, 25)
        Me.F11.TabIndex = 332
        Me.F11.Text = "F11: Drucken"
        '
        'B_MARK
        '
        Me.B_MARK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_MARK.Location = New System.Drawing.Point(30, 645)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(200, 25)
        Me.B_MARK.TabIndex = 825
        Me.B_MARK.Text = "Alle Markieren"
        Me.B_MARK.Visible = False
        '
        'KASMA020
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1172, 710)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.CB_SUEIN)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KASMA020"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASMA020 - Material"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.CB_SUEIN, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.XXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MWANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WGANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.KPREIS_FRM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_VOR.ResumeLayout(False)
        Me.GB_VOR.ResumeLayout(False)
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MA_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MA_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KPREIS_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SACH_KTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ELKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SAKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KPREIS_VOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KPREIS_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RAB_DM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RAB_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KPREIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KBEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_MA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_MA_NR.ResumeLayout(False)
        CType(Me.H_COPY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
