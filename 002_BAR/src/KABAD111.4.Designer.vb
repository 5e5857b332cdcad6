Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAD111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pfadname des Briefbogens für die Angebots- oder Rechnungsschreibung.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Projektbezogenes Kennzeichen Intern", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Länderkennzeichen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Projektbezogenes Länderkennzeichen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Länderkennzeichen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umsatzsteuerschlüssel bei Schlußrechnungen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gewerkenummer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zusatztext 5 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zusatztext 4 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vertragsnummer oder Bestellnummer...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zusatztext 1 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... oder Angeboten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Statistisches Konto für die Übergabe der Abschlagsrechnungen an die Finanzbuchhaltung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Erlöskonto für Übergabedaten der Rechnungen [Schluss...] an die Finanzbuchhaltung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kundennummer der Finanzbuchhaltung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenstellennummer der BeBu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        'BRIEFBOGEN
        Me.BRIEFBOGEN.iBSPruefStatus = Nothing
        Me.BRIEFBOGEN.iBSSMOD_ok = False
        Me.BRIEFBOGEN.Location = New System.Drawing.Point(147, 537)
        Me.BRIEFBOGEN.Margin = New System.Windows.Forms.Padding(4)
        Me.BRIEFBOGEN.MaxLength = 255
        Me.BRIEFBOGEN.Name = "BRIEFBOGEN"
        Me.BRIEFBOGEN.Size = New System.Drawing.Size(280, 25)
        Me.BRIEFBOGEN.TabIndex = 25
        UltraToolTipInfo1.ToolTipText = "Pfadname des Briefbogens für die Angebots- oder Rechnungsschreibung."
        UTOOLTIP.SetUltraToolTip(Me.BRIEFBOGEN, UltraToolTipInfo1)
        Me.BRIEFBOGEN.WordWrap = False
        'B_KDNR
        Me.B_KDNR.Image = CType(resources.GetObject("B_KDNR.Image"), System.Drawing.Image)
        Me.B_KDNR.Location = New System.Drawing.Point(247, 274)
        Me.B_KDNR.Name = "B_KDNR"
        Me.B_KDNR.Size = New System.Drawing.Size(27, 25)
        Me.B_KDNR.TabIndex = 334
        UltraToolTipInfo2.ToolTipText = "Aufrufen der Adressverwaltung"
        UTOOLTIP.SetUltraToolTip(Me.B_KDNR, UltraToolTipInfo2)
        Me.B_KDNR.UseVisualStyleBackColor = True
        'KZI
        Me.KZI.AutoSize = False
        Me.KZI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KZI.iBSAutoSelect = True
        Me.KZI.iBSFNr = 0
        Me.KZI.iBSMerkmal01 = Nothing
        Me.KZI.iBSMerkmal02 = Nothing
        Me.KZI.iBSPruefStatus = Nothing
        Me.KZI.iBSSMOD_ok = False
        Me.KZI.Location = New System.Drawing.Point(434, 374)
        Me.KZI.Margin = New System.Windows.Forms.Padding(4)
        Me.KZI.MaxLength = 1
        Me.KZI.Name = "KZI"
        Me.KZI.Size = New System.Drawing.Size(20, 25)
        Me.KZI.TabIndex = 332
        UltraToolTipInfo3.ToolTipText = "Projektbezogenes Kennzeichen Intern"
        UTOOLTIP.SetUltraToolTip(Me.KZI, UltraToolTipInfo3)
        Me.KZI.WordWrap = False
        'IBSLabel18
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(352, 374)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel18.TabIndex = 333
        Me.IBSLabel18.Text = "KZ Intern"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipText = "Länderkennzeichen"
        UTOOLTIP.SetUltraToolTip(Me.IBSLabel18, UltraToolTipInfo4)
        'LKZ
        Me.LKZ.AutoSize = False
        Me.LKZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LKZ.iBSAutoSelect = True
        Me.LKZ.iBSFNr = 0
        Me.LKZ.iBSMerkmal01 = Nothing
        Me.LKZ.iBSMerkmal02 = Nothing
        Me.LKZ.iBSPruefStatus = Nothing
        Me.LKZ.iBSSMOD_ok = False
        Me.LKZ.Location = New System.Drawing.Point(287, 374)
        Me.LKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.LKZ.MaxLength = 3
        Me.LKZ.Name = "LKZ"
        Me.LKZ.Size = New System.Drawing.Size(40, 25)
        Me.LKZ.TabIndex = 17
        UltraToolTipInfo5.ToolTipText = "Projektbezogenes Länderkennzeichen"
        UTOOLTIP.SetUltraToolTip(Me.LKZ, UltraToolTipInfo5)
        Me.LKZ.WordWrap = False
        'IBSLabel17
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(245, 374)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(40, 25)
        Me.IBSLabel17.TabIndex = 331
        Me.IBSLabel17.Text = "LKZ"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipText = "Länderkennzeichen"
        UTOOLTIP.SetUltraToolTip(Me.IBSLabel17, UltraToolTipInfo6)
        'USTNR_SR
        Appearance2.TextHAlignAsString = "Left"
        Me.USTNR_SR.Appearance = Appearance2
        Me.USTNR_SR.iBSAutoSelect = True
        Me.USTNR_SR.iBSFNr = 0
        Me.USTNR_SR.iBSMerkmal01 = Nothing
        Me.USTNR_SR.iBSMerkmal02 = Nothing
        Me.USTNR_SR.iBSPruefStatus = Nothing
        Me.USTNR_SR.iBSSMOD_ok = False
        Me.USTNR_SR.Location = New System.Drawing.Point(243, 13)
        Me.USTNR_SR.Margin = New System.Windows.Forms.Padding(4)
        Me.USTNR_SR.MaxValue = 999
        Me.USTNR_SR.MinValue = 0
        Me.USTNR_SR.Name = "USTNR_SR"
        Me.USTNR_SR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.USTNR_SR.Size = New System.Drawing.Size(100, 21)
        Me.USTNR_SR.TabIndex = 329
        UltraToolTipInfo7.ToolTipText = "Umsatzsteuerschlüssel bei Schlußrechnungen"
        UTOOLTIP.SetUltraToolTip(Me.USTNR_SR, UltraToolTipInfo7)
        'ZB_SR
        Appearance1.TextHAlignAsString = "Left"
        Me.ZB_SR.Appearance = Appearance1
        Me.ZB_SR.iBSAutoSelect = True
        Me.ZB_SR.iBSFNr = 0
        Me.ZB_SR.iBSMerkmal01 = Nothing
        Me.ZB_SR.iBSMerkmal02 = Nothing
        Me.ZB_SR.iBSPruefStatus = Nothing
        Me.ZB_SR.iBSSMOD_ok = False
        Me.ZB_SR.Location = New System.Drawing.Point(143, 70)
        Me.ZB_SR.Margin = New System.Windows.Forms.Padding(4)
        Me.ZB_SR.MaxValue = 999
        Me.ZB_SR.MinValue = 0
        Me.ZB_SR.Name = "ZB_SR"
        Me.ZB_SR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZB_SR.Size = New System.Drawing.Size(100, 21)
        Me.ZB_SR.TabIndex = 3
        UltraToolTipInfo8.ToolTipTextFormatted = "Der Schlüssel der Zahlungsbedingungstexte bei <span style=""text-decoration:underl" & _
    "ine;"">Normal- und Schlußrechnungen.</span>"
        UTOOLTIP.SetUltraToolTip(Me.ZB_SR, UltraToolTipInfo8)
        'IBSLabel16
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(8, 70)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel16.TabIndex = 328
        Me.IBSLabel16.Text = "Zahlungsziel [SR]"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IBSLabel6
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(460, 442)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel6.TabIndex = 326
        Me.IBSLabel6.Text = "Bankverbindung 2"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IBSLabel5
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(460, 467)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel5.TabIndex = 325
        Me.IBSLabel5.Text = "Bankverbindung 3"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GEW_NR
        Me.GEW_NR.AutoSize = False
        Me.GEW_NR.iBSAutoSelect = True
        Me.GEW_NR.iBSFNr = 0
        Me.GEW_NR.iBSMerkmal01 = Nothing
        Me.GEW_NR.iBSMerkmal02 = Nothing
        Me.GEW_NR.iBSPruefStatus = Nothing
        Me.GEW_NR.iBSSMOD_ok = False
        Me.GEW_NR.Location = New System.Drawing.Point(147, 374)
        Me.GEW_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GEW_NR.MaxLength = 3
        Me.GEW_NR.Name = "GEW_NR"
        Me.GEW_NR.Size = New System.Drawing.Size(40, 25)
        Me.GEW_NR.TabIndex = 16
        UltraToolTipInfo9.ToolTipText = "Gewerkenummer"
        UTOOLTIP.SetUltraToolTip(Me.GEW_NR, UltraToolTipInfo9)
        Me.GEW_NR.WordWrap = False
        'IBSLabel3
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(12, 374)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel3.TabIndex = 324
        Me.IBSLabel3.Text = "Gewerk"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LB_Zusatztext_5
        Me.LB_Zusatztext_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Zusatztext_5.iBSMerkmal01 = Nothing
        Me.LB_Zusatztext_5.iBSMerkmal02 = Nothing
        Me.LB_Zusatztext_5.Location = New System.Drawing.Point(12, 512)
        Me.LB_Zusatztext_5.Name = "LB_Zusatztext_5"
        Me.LB_Zusatztext_5.Size = New System.Drawing.Size(125, 25)
        Me.LB_Zusatztext_5.TabIndex = 322
        Me.LB_Zusatztext_5.Text = "Zusatztext 5"
        Me.LB_Zusatztext_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'AD_TEXT5
        Me.AD_TEXT5.AutoSize = False
        Me.AD_TEXT5.iBSAutoSelect = True
        Me.AD_TEXT5.iBSFNr = 0
        Me.AD_TEXT5.iBSMerkmal01 = Nothing
        Me.AD_TEXT5.iBSMerkmal02 = Nothing
        Me.AD_TEXT5.iBSPruefStatus = Nothing
        Me.AD_TEXT5.iBSSMOD_ok = False
        Me.AD_TEXT5.Location = New System.Drawing.Point(147, 512)
        Me.AD_TEXT5.Margin = New System.Windows.Forms.Padding(4)
        Me.AD_TEXT5.MaxLength = 50
        Me.AD_TEXT5.Name = "AD_TEXT5"
        Me.AD_TEXT5.Size = New System.Drawing.Size(307, 25)
        Me.AD_TEXT5.TabIndex = 24
        UltraToolTipInfo10.ToolTipText = "Zusatztext 5 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " & _
    "oder Angeboten"
        UTOOLTIP.SetUltraToolTip(Me.AD_TEXT5, UltraToolTipInfo10)
        Me.AD_TEXT5.WordWrap = False
        'LB_Zusatztext_4
        Me.LB_Zusatztext_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Zusatztext_4.iBSMerkmal01 = Nothing
        Me.LB_Zusatztext_4.iBSMerkmal02 = Nothing
        Me.LB_Zusatztext_4.Location = New System.Drawing.Point(12, 487)
        Me.LB_Zusatztext_4.Name = "LB_Zusatztext_4"
        Me.LB_Zusatztext_4.Size = New System.Drawing.Size(125, 25)
        Me.LB_Zusatztext_4.TabIndex = 320
        Me.LB_Zusatztext_4.Text = "Zusatztext 4"
        Me.LB_Zusatztext_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'AD_TEXT4
        Me.AD_TEXT4.AutoSize = False
        Me.AD_TEXT4.iBSAutoSelect = True
        Me.AD_TEXT4.iBSFNr = 0
        Me.AD_TEXT4.iBSMerkmal01 = Nothing
        Me.AD_TEXT4.iBSMerkmal02 = Nothing
        Me.AD_TEXT4.iBSPruefStatus = Nothing
        Me.AD_TEXT4.iBSSMOD_ok = False
        Me.AD_TEXT4.Location = New System.Drawing.Point(147, 487)
        Me.AD_TEXT4.Margin = New System.Windows.Forms.Padding(4)
        Me.AD_TEXT4.MaxLength = 50
        Me.AD_TEXT4.Name = "AD_TEXT4"
        Me.AD_TEXT4.Size = New System.Drawing.Size(307, 25)
        Me.AD_TEXT4.TabIndex = 23
        UltraToolTipInfo11.ToolTipText = "Zusatztext 4 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " & _
    "oder Angeboten"
        UTOOLTIP.SetUltraToolTip(Me.AD_TEXT4, UltraToolTipInfo11)
        Me.AD_TEXT4.WordWrap = False
        'LB_Zusatztext_2
        Me.LB_Zusatztext_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Zusatztext_2.iBSMerkmal01 = Nothing
        Me.LB_Zusatztext_2.iBSMerkmal02 = Nothing
        Me.LB_Zusatztext_2.Location = New System.Drawing.Point(12, 437)
        Me.LB_Zusatztext_2.Name = "LB_Zusatztext_2"
        Me.LB_Zusatztext_2.Size = New System.Drawing.Size(125, 25)
        Me.LB_Zusatztext_2.TabIndex = 318
        Me.LB_Zusatztext_2.Text = "Zusatztext 2"
        Me.LB_Zusatztext_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LB_Zusatztext_3
        Me.LB_Zusatztext_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Zusatztext_3.iBSMerkmal01 = Nothing
        Me.LB_Zusatztext_3.iBSMerkmal02 = Nothing
        Me.LB_Zusatztext_3.Location = New System.Drawing.Point(12, 462)
        Me.LB_Zusatztext_3.Name = "LB_Zusatztext_3"
        Me.LB_Zusatztext_3.Size = New System.Drawing.Size(125, 25)
        Me.LB_Zusatztext_3.TabIndex = 317
        Me.LB_Zusatztext_3.Text = "Zusatztext 3"
        Me.LB_Zusatztext_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LB_Zusatztext_1
        Me.LB_Zusatztext_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Zusatztext_1.iBSMerkmal01 = Nothing
        Me.LB_Zusatztext_1.iBSMerkmal02 = Nothing
        Me.LB_Zusatztext_1.Location = New System.Drawing.Point(12, 412)
        Me.LB_Zusatztext_1.Name = "LB_Zusatztext_1"
        Me.LB_Zusatztext_1.Size = New System.Drawing.Size(125, 25)
        Me.LB_Zusatztext_1.TabIndex = 316
        Me.LB_Zusatztext_1.Text = "Zusatztext 1"
        Me.LB_Zusatztext_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BAUENDE
        Me.BAUENDE.AutoSize = False
        Me.BAUENDE.DisplayStyle = CType(8, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.BAUENDE.iBSAutoSelect = True
        Me.BAUENDE.iBSFNr = 0
        Me.BAUENDE.iBSMerkmal01 = Nothing
        Me.BAUENDE.iBSMerkmal02 = Nothing
        Me.BAUENDE.iBSPruefStatus = Nothing
        Me.BAUENDE.iBSSMOD_ok = False
        Me.BAUENDE.Location = New System.Drawing.Point(593, 96)
        Me.BAUENDE.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUENDE.Name = "BAUENDE"
        Me.BAUENDE.Size = New System.Drawing.Size(100, 25)
        Me.BAUENDE.TabIndex = 42
        'LB_BAUBEGINN
        Me.LB_BAUBEGINN.iBSMerkmal01 = Nothing
        Me.LB_BAUBEGINN.iBSMerkmal02 = Nothing
        Me.LB_BAUBEGINN.Location = New System.Drawing.Point(460, 68)
        Me.LB_BAUBEGINN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BAUBEGINN.Name = "LB_BAUBEGINN"
        Me.LB_BAUBEGINN.Size = New System.Drawing.Size(100, 25)
        Me.LB_BAUBEGINN.TabIndex = 313
        Me.LB_BAUBEGINN.Text = "Baubeginn"
        Me.LB_BAUBEGINN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'BAUBEGINN
        Me.BAUBEGINN.AutoSize = False
        Me.BAUBEGINN.DisplayStyle = CType(8, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.BAUBEGINN.iBSAutoSelect = True
        Me.BAUBEGINN.iBSFNr = 0
        Me.BAUBEGINN.iBSMerkmal01 = Nothing
        Me.BAUBEGINN.iBSMerkmal02 = Nothing
        Me.BAUBEGINN.iBSPruefStatus = Nothing
        Me.BAUBEGINN.iBSSMOD_ok = False
        Me.BAUBEGINN.Location = New System.Drawing.Point(593, 68)
        Me.BAUBEGINN.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUBEGINN.Name = "BAUBEGINN"
        Me.BAUBEGINN.Size = New System.Drawing.Size(100, 25)
        Me.BAUBEGINN.TabIndex = 41
        'LB_AUFTRAGVOM
        Me.LB_AUFTRAGVOM.iBSMerkmal01 = Nothing
        Me.LB_AUFTRAGVOM.iBSMerkmal02 = Nothing
        Me.LB_AUFTRAGVOM.Location = New System.Drawing.Point(460, 40)
        Me.LB_AUFTRAGVOM.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_AUFTRAGVOM.Name = "LB_AUFTRAGVOM"
        Me.LB_AUFTRAGVOM.Size = New System.Drawing.Size(120, 25)
        Me.LB_AUFTRAGVOM.TabIndex = 311
        Me.LB_AUFTRAGVOM.Text = "Auftrag vom"
        Me.LB_AUFTRAGVOM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'AUFTRAGVOM
        Me.AUFTRAGVOM.AutoSize = False
        Me.AUFTRAGVOM.DisplayStyle = CType(8, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.AUFTRAGVOM.iBSAutoSelect = True
        Me.AUFTRAGVOM.iBSFNr = 0
        Me.AUFTRAGVOM.iBSMerkmal01 = Nothing
        Me.AUFTRAGVOM.iBSMerkmal02 = Nothing
        Me.AUFTRAGVOM.iBSPruefStatus = Nothing
        Me.AUFTRAGVOM.iBSSMOD_ok = False
        Me.AUFTRAGVOM.Location = New System.Drawing.Point(593, 40)
        Me.AUFTRAGVOM.Margin = New System.Windows.Forms.Padding(4)
        Me.AUFTRAGVOM.Name = "AUFTRAGVOM"
        Me.AUFTRAGVOM.Size = New System.Drawing.Size(100, 25)
        Me.AUFTRAGVOM.TabIndex = 40
        'VERTRAG_NR
        Me.VERTRAG_NR.AutoSize = False
        Me.VERTRAG_NR.iBSAutoSelect = True
        Me.VERTRAG_NR.iBSFNr = 0
        Me.VERTRAG_NR.iBSMerkmal01 = Nothing
        Me.VERTRAG_NR.iBSMerkmal02 = Nothing
        Me.VERTRAG_NR.iBSPruefStatus = Nothing
        Me.VERTRAG_NR.iBSSMOD_ok = False
        Me.VERTRAG_NR.Location = New System.Drawing.Point(147, 349)
        Me.VERTRAG_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.VERTRAG_NR.MaxLength = 20
        Me.VERTRAG_NR.Name = "VERTRAG_NR"
        Me.VERTRAG_NR.Size = New System.Drawing.Size(307, 25)
        Me.VERTRAG_NR.TabIndex = 15
        UltraToolTipInfo12.ToolTipText = "Vertragsnummer oder Bestellnummer..."
        UTOOLTIP.SetUltraToolTip(Me.VERTRAG_NR, UltraToolTipInfo12)
        Me.VERTRAG_NR.WordWrap = False
        'AD_TEXT1
        Me.AD_TEXT1.AutoSize = False
        Me.AD_TEXT1.iBSAutoSelect = True
        Me.AD_TEXT1.iBSFNr = 0
        Me.AD_TEXT1.iBSMerkmal01 = Nothing
        Me.AD_TEXT1.iBSMerkmal02 = Nothing
        Me.AD_TEXT1.iBSPruefStatus = Nothing
        Me.AD_TEXT1.iBSSMOD_ok = False
        Me.AD_TEXT1.Location = New System.Drawing.Point(147, 412)
        Me.AD_TEXT1.Margin = New System.Windows.Forms.Padding(4)
        Me.AD_TEXT1.MaxLength = 50
        Me.AD_TEXT1.Name = "AD_TEXT1"
        Me.AD_TEXT1.Size = New System.Drawing.Size(307, 25)
        Me.AD_TEXT1.TabIndex = 20
        UltraToolTipInfo13.ToolTipText = "Zusatztext 1 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " & _
    "oder Angeboten"
        UTOOLTIP.SetUltraToolTip(Me.AD_TEXT1, UltraToolTipInfo13)
        Me.AD_TEXT1.WordWrap = False
        'SK_AB
        Appearance3.TextHAlignAsString = "Left"
        Me.SK_AB.Appearance = Appearance3
        Me.SK_AB.AutoSize = False
        Me.SK_AB.iBSAutoSelect = True
        Me.SK_AB.iBSFNr = 0
        Me.SK_AB.iBSMerkmal01 = Nothing
        Me.SK_AB.iBSMerkmal02 = Nothing
        Me.SK_AB.iBSPruefStatus = Nothing
        Me.SK_AB.iBSSMOD_ok = False
        Me.SK_AB.Location = New System.Drawing.Point(147, 324)
        Me.SK_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.SK_AB.MaskInput = "nnnnnnnnnn"
        Me.SK_AB.MaxValue = CType(9999999999, Long)
        Me.SK_AB.MinValue = 0
        Me.SK_AB.Name = "SK_AB"
        Me.SK_AB.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SK_AB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SK_AB.Size = New System.Drawing.Size(100, 25)
        Me.SK_AB.TabIndex = 14
        UltraToolTipInfo14.ToolTipText = "Statistisches Konto für die Übergabe der Abschlagsrechnungen an die Finanzbuchha" & _
    "ltung"
        UTOOLTIP.SetUltraToolTip(Me.SK_AB, UltraToolTipInfo14)
        'IBSLabel11
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(12, 324)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel11.TabIndex = 306
        Me.IBSLabel11.Text = "Sachkonto [AR]"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'SACHKONTO
        Appearance4.TextHAlignAsString = "Left"
        Me.SACHKONTO.Appearance = Appearance4
        Me.SACHKONTO.AutoSize = False
        Me.SACHKONTO.iBSAutoSelect = True
        Me.SACHKONTO.iBSFNr = 0
        Me.SACHKONTO.iBSMerkmal01 = Nothing
        Me.SACHKONTO.iBSMerkmal02 = Nothing
        Me.SACHKONTO.iBSPruefStatus = Nothing
        Me.SACHKONTO.iBSSMOD_ok = False
        Me.SACHKONTO.Location = New System.Drawing.Point(147, 299)
        Me.SACHKONTO.Margin = New System.Windows.Forms.Padding(4)
        Me.SACHKONTO.MaskInput = "nnnnnnnnnn"
        Me.SACHKONTO.MaxValue = CType(9999999999, Long)
        Me.SACHKONTO.MinValue = 0
        Me.SACHKONTO.Name = "SACHKONTO"
        Me.SACHKONTO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SACHKONTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SACHKONTO.Size = New System.Drawing.Size(100, 25)
        Me.SACHKONTO.TabIndex = 13
        UltraToolTipInfo15.ToolTipText = "Erlöskonto für Übergabedaten der Rechnungen [Schluss...] an die Finanzbuchhaltun" & _
    "g"
        UTOOLTIP.SetUltraToolTip(Me.SACHKONTO, UltraToolTipInfo15)
        'IBSLabel10
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(12, 299)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel10.TabIndex = 304
        Me.IBSLabel10.Text = "Sachkonto"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'KDNR
        Appearance5.TextHAlignAsString = "Left"
        Me.KDNR.Appearance = Appearance5
        Me.KDNR.AutoSize = False
        Me.KDNR.iBSAutoSelect = True
        Me.KDNR.iBSFNr = 0
        Me.KDNR.iBSMerkmal01 = Nothing
        Me.KDNR.iBSMerkmal02 = Nothing
        Me.KDNR.iBSPruefStatus = Nothing
        Me.KDNR.iBSSMOD_ok = False
        Me.KDNR.Location = New System.Drawing.Point(147, 274)
        Me.KDNR.Margin = New System.Windows.Forms.Padding(4)
        Me.KDNR.MaskInput = "nnnnnnnnnn"
        Me.KDNR.MaxValue = CType(9999999999, Long)
        Me.KDNR.MinValue = 0
        Me.KDNR.Name = "KDNR"
        Me.KDNR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KDNR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.KDNR.Size = New System.Drawing.Size(100, 25)
        Me.KDNR.TabIndex = 12
        UltraToolTipInfo16.ToolTipText = "Kundennummer der Finanzbuchhaltung"
        UTOOLTIP.SetUltraToolTip(Me.KDNR, UltraToolTipInfo16)
        'IBSLabel9
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(12, 274)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel9.TabIndex = 302
        Me.IBSLabel9.Text = "Kundennummer"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'KOSTENSTELLE
        Appearance6.TextHAlignAsString = "Left"
        Me.KOSTENSTELLE.Appearance = Appearance6
        Me.KOSTENSTELLE.AutoSize = False
        Me.KOSTENSTELLE.iBSAutoSelect = True
        Me.KOSTENSTELLE.iBSFNr = 0
        Me.KOSTENSTELLE.iBSMerkmal01 = Nothing
        Me.KOSTENSTELLE.iBSMerkmal02 = Nothing
        Me.KOSTENSTELLE.iBSPruefStatus = Nothing
        Me.KOSTENSTELLE.iBSSMOD_ok = False
        Me.KOSTENSTELLE.Location = New System.Drawing.Point(147, 249)
        Me.KOSTENSTELLE.Margin = New System.Windows.Forms.Padding(4)
        Me.KOSTENSTELLE.MaskInput = "nnnnnnnnnn"
        Me.KOSTENSTELLE.MaxValue = CType(9999999999, Long)
        Me.KOSTENSTELLE.MinValue = 0
        Me.KOSTENSTELLE.Name = "KOSTENSTELLE"
        Me.KOSTENSTELLE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.KOSTENSTELLE.Size = New System.Drawing.Size(100, 25)
        Me.KOSTENSTELLE.TabIndex = 11
        UltraToolTipInfo17.ToolTipText = "Kostenstellennummer der BeBu"
        UTOOLTIP.SetUltraToolTip(Me.KOSTENSTELLE, UltraToolTipInfo17)
        'IBSLabel8
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(12, 249)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel8.TabIndex = 300
        Me.IBSLabel8.Text = "Kostenstelle"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IBSLabel7
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(460, 12)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel7.TabIndex = 290
        Me.IBSLabel7.Text = "Bauleiter"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IBSLabel4
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(460, 417)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel4.TabIndex = 274
        Me.IBSLabel4.Text = "Bankverbindung 1"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IBSLabel1
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(8, 45)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel1.TabIndex = 270
        Me.IBSLabel1.Text = "Zahlungsziel [AR]"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IBSLabel2
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(8, 12)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel2.TabIndex = 269
        Me.IBSLabel2.Text = "Umsatzsteuer/SR"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'F2
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(4, 633)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(369, 30)
        Me.F2.TabIndex = 296
        Me.F2.Text = "F2: Navigieren"
        Me.UTOOLTIP.ContainingControl = Me
        'UPB
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(4, 638)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(53, 25)
        Me.UPB.TabIndex = 297
        Me.UPB.Text = "[Formatted]"
        'OFD
        Me.OFD.FileName = "OpenFileDialog1"
        'KABAD111
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1282, 703)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABAD111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABAD111 - Auftragsdaten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.USTNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANR3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAULEITER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FSANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KSANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MWANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ZHL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ZHL.ResumeLayout(False)
        Me.GB_ZHL.PerformLayout()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAENGENGRAD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BREITENGRAD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_XR.ResumeLayout(False)
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox4.ResumeLayout(False)
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragvom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Leitlinien_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BRIEFBOGEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KZI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.USTNR_SR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZB_SR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GEW_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUENDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUBEGINN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUFTRAGVOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERTRAG_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AD_TEXT1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SK_AB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SACHKONTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KDNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOSTENSTELLE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
