Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen des Projektes [Ohne Stufen]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Notiz der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("% Anteil dieser Position an der Angebotssumme", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtstunden der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtpreis der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("EP der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einzelstunden der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABTK215))
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = 0
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(824, 7)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(50, 25)
        Me.ANZ_OZ.TabIndex = 280
        UltraToolTipInfo1.ToolTipText = "Anzahl aller Positionen des Projektes [Ohne Stufen]"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_OZ, UltraToolTipInfo1)
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance1
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(5, 7)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(819, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo2.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo2)
        '
        'NOTIZ
        '
        Me.NOTIZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.Appearance = Appearance2
        Me.NOTIZ.AutoSize = False
        Me.NOTIZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NOTIZ.iBSAutoSelect = True
        Me.NOTIZ.iBSFNr = 0
        Me.NOTIZ.iBSMerkmal01 = Nothing
        Me.NOTIZ.iBSMerkmal02 = Nothing
        Me.NOTIZ.iBSPruefStatus = Nothing
        Me.NOTIZ.iBSSMOD_ok = False
        Me.NOTIZ.Location = New System.Drawing.Point(5, 81)
        Me.NOTIZ.Multiline = True
        Me.NOTIZ.Name = "NOTIZ"
        Me.NOTIZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.NOTIZ.Size = New System.Drawing.Size(196, 230)
        Me.NOTIZ.TabIndex = 6
        UltraToolTipInfo3.ToolTipText = "Notiz der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.NOTIZ, UltraToolTipInfo3)
        '
        'UMPR
        '
        Me.UMPR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UMPR.AutoSize = False
        Me.UMPR.iBSAutoSelect = False
        Me.UMPR.iBSFNr = 0
        Me.UMPR.iBSMerkmal01 = Nothing
        Me.UMPR.iBSMerkmal02 = Nothing
        Me.UMPR.iBSPruefStatus = Nothing
        Me.UMPR.iBSSMOD_ok = False
        Me.UMPR.Location = New System.Drawing.Point(572, 7)
        Me.UMPR.MaskInput = "-nnn.nn"
        Me.UMPR.Name = "UMPR"
        Me.UMPR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UMPR.ReadOnly = True
        Me.UMPR.Size = New System.Drawing.Size(56, 25)
        Me.UMPR.TabIndex = 290
        UltraToolTipInfo4.ToolTipText = "% Anteil dieser Position an der Angebotssumme"
        Me.UTOOLTIP.SetUltraToolTip(Me.UMPR, UltraToolTipInfo4)
        Me.UMPR.Visible = False
        '
        'GES_H
        '
        Me.GES_H.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance3.TextHAlignAsString = "Right"
        Me.GES_H.Appearance = Appearance3
        Me.GES_H.AutoSize = False
        Me.GES_H.BackColor = System.Drawing.Color.White
        Me.GES_H.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GES_H.iBSAutoSelect = False
        Me.GES_H.iBSFNr = 0
        Me.GES_H.iBSMerkmal01 = Nothing
        Me.GES_H.iBSMerkmal02 = Nothing
        Me.GES_H.iBSPruefStatus = Nothing
        Me.GES_H.iBSSMOD_ok = False
        Me.GES_H.Location = New System.Drawing.Point(1024, 7)
        Me.GES_H.Name = "GES_H"
        Me.GES_H.ReadOnly = True
        Me.GES_H.Size = New System.Drawing.Size(118, 25)
        Me.GES_H.TabIndex = 289
        UltraToolTipInfo5.ToolTipText = "Gesamtstunden der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.GES_H, UltraToolTipInfo5)
        '
        'GES_B
        '
        Me.GES_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance4.TextHAlignAsString = "Right"
        Me.GES_B.Appearance = Appearance4
        Me.GES_B.AutoSize = False
        Me.GES_B.BackColor = System.Drawing.Color.White
        Me.GES_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GES_B.iBSAutoSelect = False
        Me.GES_B.iBSFNr = 0
        Me.GES_B.iBSMerkmal01 = Nothing
        Me.GES_B.iBSMerkmal02 = Nothing
        Me.GES_B.iBSPruefStatus = Nothing
        Me.GES_B.iBSSMOD_ok = False
        Me.GES_B.Location = New System.Drawing.Point(1142, 7)
        Me.GES_B.Name = "GES_B"
        Me.GES_B.ReadOnly = True
        Me.GES_B.Size = New System.Drawing.Size(118, 25)
        Me.GES_B.TabIndex = 288
        UltraToolTipInfo6.ToolTipText = "Gesamtpreis der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.GES_B, UltraToolTipInfo6)
        '
        'EIN_B
        '
        Me.EIN_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.White
        Appearance5.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance5.TextHAlignAsString = "Right"
        Me.EIN_B.Appearance = Appearance5
        Me.EIN_B.AutoSize = False
        Me.EIN_B.BackColor = System.Drawing.Color.White
        Me.EIN_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EIN_B.iBSAutoSelect = False
        Me.EIN_B.iBSFNr = 0
        Me.EIN_B.iBSMerkmal01 = Nothing
        Me.EIN_B.iBSMerkmal02 = Nothing
        Me.EIN_B.iBSPruefStatus = Nothing
        Me.EIN_B.iBSSMOD_ok = False
        Me.EIN_B.Location = New System.Drawing.Point(906, 7)
        Me.EIN_B.Name = "EIN_B"
        Me.EIN_B.ReadOnly = True
        Me.EIN_B.Size = New System.Drawing.Size(118, 25)
        Me.EIN_B.TabIndex = 287
        UltraToolTipInfo7.ToolTipText = "EP der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.EIN_B, UltraToolTipInfo7)
        '
        'EIN_H
        '
        Me.EIN_H.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.White
        Appearance6.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance6.TextHAlignAsString = "Right"
        Me.EIN_H.Appearance = Appearance6
        Me.EIN_H.AutoSize = False
        Me.EIN_H.BackColor = System.Drawing.Color.White
        Me.EIN_H.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EIN_H.iBSAutoSelect = False
        Me.EIN_H.iBSFNr = 0
        Me.EIN_H.iBSMerkmal01 = Nothing
        Me.EIN_H.iBSMerkmal02 = Nothing
        Me.EIN_H.iBSPruefStatus = Nothing
        Me.EIN_H.iBSSMOD_ok = False
        Me.EIN_H.Location = New System.Drawing.Point(788, 7)
        Me.EIN_H.Name = "EIN_H"
        Me.EIN_H.ReadOnly = True
        Me.EIN_H.Size = New System.Drawing.Size(118, 25)
        Me.EIN_H.TabIndex = 286
        UltraToolTipInfo8.ToolTipText = "Einzelstunden der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.EIN_H, UltraToolTipInfo8)
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(258, 1175)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(75, 23)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_DRUCKEN, Me.tsm_SUCHEN, Me.tsm_AUF, Me.tsm_BTEXTE, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.ToolStripMenuItem1})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(1272, 28)
        Me.MenuStrip2.TabIndex = 289
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator30, Me.tsm_KABKA111, Me.ToolStripSeparator37, Me.tsm_KASMA020, Me.tsm_KASGE022, Me.tsm_KASLO024, Me.ToolStripSeparator35, Me.tsm_KASTL030, Me.ToolStripSeparator36, Me.tsm_KABPO113, Me.tsm_KABGO115, Me.ToolStripSeparator45, Me.tsm_ENDE, Me.ToolStripSeparator96})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(99, 24)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_KABKA111
        '
        Me.tsm_KABKA111.Name = "tsm_KABKA111"
        Me.tsm_KABKA111.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KABKA111.Text = "Projektkostenarten"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_KASMA020
        '
        Me.tsm_KASMA020.Name = "tsm_KASMA020"
        Me.tsm_KASMA020.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KASMA020.Text = "020 &Material"
        Me.tsm_KASMA020.ToolTipText = "Verwaltung Material, Artikel nach Katalogen"
        '
        'tsm_KASGE022
        '
        Me.tsm_KASGE022.Name = "tsm_KASGE022"
        Me.tsm_KASGE022.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KASGE022.Text = "022 &Geräte"
        Me.tsm_KASGE022.ToolTipText = "Verwaltung von Geräten"
        '
        'tsm_KASLO024
        '
        Me.tsm_KASLO024.Name = "tsm_KASLO024"
        Me.tsm_KASLO024.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KASLO024.Text = "024 &Lohnansätze"
        Me.tsm_KASLO024.ToolTipText = "Verwaltung von Lohnansätzen"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_KASTL030
        '
        Me.tsm_KASTL030.Name = "tsm_KASTL030"
        Me.tsm_KASTL030.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KASTL030.Text = "030 Stamm&teilleistungen"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KABKO113, Me.tsm_KABKA215, Me.tsm_KABUP113, Me.ToolStripSeparator90, Me.tsm_KABGL113, Me.tsm_KABSA113, Me.ToolStripSeparator87, Me.tsm_POSUCH1, Me.tsm_KAL113, Me.ToolStripSeparator50})
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KABPO113.Text = "113 &Positionsverwaltung"
        '
        'tsm_KABKO113
        '
        Me.tsm_KABKO113.Image = CType(resources.GetObject("tsm_KABKO113.Image"), System.Drawing.Image)
        Me.tsm_KABKO113.Name = "tsm_KABKO113"
        Me.tsm_KABKO113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABKO113.Text = "&Kopieren von Positionen"
        '
        'tsm_KABKA215
        '
        Me.tsm_KABKA215.Image = CType(resources.GetObject("tsm_KABKA215.Image"), System.Drawing.Image)
        Me.tsm_KABKA215.Name = "tsm_KABKA215"
        Me.tsm_KABKA215.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABKA215.Text = "Kosten&abgleich von Positionen"
        '
        'tsm_KABUP113
        '
        Me.tsm_KABUP113.Name = "tsm_KABUP113"
        Me.tsm_KABUP113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABUP113.Text = "&Umbenennen Positionen"
        Me.tsm_KABUP113.ToolTipText = "Umbenennen einer oder mehrere Ordnungszahlen"
        '
        'ToolStripSeparator90
        '
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_KABGL113
        '
        Me.tsm_KABGL113.Name = "tsm_KABGL113"
        Me.tsm_KABGL113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABGL113.Text = "&Globaländerungen Positionen"
        Me.tsm_KABGL113.ToolTipText = "Neunummerierung, Gruppe-->OZ, EP_Fak-->0..."
        '
        'tsm_KABSA113
        '
        Me.tsm_KABSA113.Name = "tsm_KABSA113"
        Me.tsm_KABSA113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABSA113.Text = "Sa&mmeländerung Positionen"
        Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        '
        'ToolStripSeparator87
        '
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_POSUCH1
        '
        Me.tsm_POSUCH1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_POSUCH_PA})
        Me.tsm_POSUCH1.Image = CType(resources.GetObject("tsm_POSUCH1.Image"), System.Drawing.Image)
        Me.tsm_POSUCH1.Name = "tsm_POSUCH1"
        Me.tsm_POSUCH1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_POSUCH1.Size = New System.Drawing.Size(280, 24)
        Me.tsm_POSUCH1.Text = "&Suchen Positionen"
        '
        'tsm_POSUCH_PA
        '
        Me.tsm_POSUCH_PA.CheckOnClick = True
        Me.tsm_POSUCH_PA.Name = "tsm_POSUCH_PA"
        Me.tsm_POSUCH_PA.Size = New System.Drawing.Size(165, 24)
        Me.tsm_POSUCH_PA.Text = "Parallelaufruf"
        Me.tsm_POSUCH_PA.ToolTipText = "Aktiviert: Das 'Suchen von Positionen' wird parallel aufgerufen, d.h. Sie können" &
    " in der Kalkulation weiter arbeiten."
        '
        'tsm_KAL113
        '
        Me.tsm_KAL113.Image = CType(resources.GetObject("tsm_KAL113.Image"), System.Drawing.Image)
        Me.tsm_KAL113.Name = "tsm_KAL113"
        Me.tsm_KAL113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KAL113.Text = "&Drucken Positionen"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_KABGO115
        '
        Me.tsm_KABGO115.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator142, Me.tsm_KAL280, Me.tsm_KAL285, Me.ToolStripSeparator129, Me.tsm_KABPS115, Me.ToolStripSeparator130})
        Me.tsm_KABGO115.Name = "tsm_KABGO115"
        Me.tsm_KABGO115.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KABGO115.Text = "115 &Ausschreibung"
        '
        'ToolStripSeparator142
        '
        Me.ToolStripSeparator142.Name = "ToolStripSeparator142"
        Me.ToolStripSeparator142.Size = New System.Drawing.Size(241, 6)
        '
        'tsm_KAL280
        '
        Me.tsm_KAL280.Image = CType(resources.GetObject("tsm_KAL280.Image"), System.Drawing.Image)
        Me.tsm_KAL280.Name = "tsm_KAL280"
        Me.tsm_KAL280.Size = New System.Drawing.Size(244, 24)
        Me.tsm_KAL280.Text = "280 Druck &Ausschreibung"
        '
        'tsm_KAL285
        '
        Me.tsm_KAL285.Image = CType(resources.GetObject("tsm_KAL285.Image"), System.Drawing.Image)
        Me.tsm_KAL285.Name = "tsm_KAL285"
        Me.tsm_KAL285.Size = New System.Drawing.Size(244, 24)
        Me.tsm_KAL285.Text = "285 Druck &Preisspiegel"
        '
        'ToolStripSeparator129
        '
        Me.ToolStripSeparator129.Name = "ToolStripSeparator129"
        Me.ToolStripSeparator129.Size = New System.Drawing.Size(241, 6)
        '
        'tsm_KABPS115
        '
        Me.tsm_KABPS115.Name = "tsm_KABPS115"
        Me.tsm_KABPS115.Size = New System.Drawing.Size(244, 24)
        Me.tsm_KABPS115.Text = "Preisspiegel ► E&xcel"
        '
        'ToolStripSeparator130
        '
        Me.ToolStripSeparator130.Name = "ToolStripSeparator130"
        Me.ToolStripSeparator130.Size = New System.Drawing.Size(241, 6)
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(242, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator96
        '
        Me.ToolStripSeparator96.Name = "ToolStripSeparator96"
        Me.ToolStripSeparator96.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_KABZG220, Me.tsf_KABKA111, Me.tsf_KABZG111, Me.ToolStripSeparator18, Me.tsm_KABML220, Me.tsm_KABUB220, Me.ToolStripSeparator40, Me.tsm_KABUR255, Me.tsm_EXCEL, Me.ToolStripSeparator11, Me.tsm_KABPU220, Me.tsm_KABUM218, Me.ToolStripSeparator14, Me.tsm_KABPA218, Me.ToolStripSeparator10, Me.tsm_KABLE220, Me.ToolStripSeparator2, Me.tsm_F, Me.tsm_KABZW215, Me.tsm_KABNO220, Me.tsm_KABPF220, Me.tsm_KABPV215, Me.ToolStripSeparator21, Me.tsm_PRSUCH, Me.tsm_PRNEU, Me.ToolStripSeparator73, Me.tsm_LOE_TL, Me.ToolStripSeparator44, Me.tsm_KASSM025, Me.ToolStripSeparator1, Me.tsm_Umschalten, Me.ToolStripSeparator3, Me.tsm_QUICKY, Me.ToolStripSeparator28, Me.tsm_NORM, Me.ToolStripSeparator39, Me.tsm_FARBE_TK215, Me.ToolStripSeparator5})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KABZG220
        '
        Me.tsm_KABZG220.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABZG220.Image = My.Resources.Resources.forwd_16
        Me.tsm_KABZG220.Name = "tsm_KABZG220"
        Me.tsm_KABZG220.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_KABZG220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABZG220.Text = "Projektsummen | &Zuschlagsfaktoren"
        Me.tsm_KABZG220.ToolTipText = "Projektzuschläge|Projektsummen|Nachrechnung|Drucken Projektgesamtsummen+zuschläg" &
    "e"
        '
        'tsf_KABKA111
        '
        Me.tsf_KABKA111.Name = "tsf_KABKA111"
        Me.tsf_KABKA111.Size = New System.Drawing.Size(389, 24)
        Me.tsf_KABKA111.Text = "Projektkostenarten"
        '
        'tsf_KABZG111
        '
        Me.tsf_KABZG111.Name = "tsf_KABZG111"
        Me.tsf_KABZG111.Size = New System.Drawing.Size(389, 24)
        Me.tsf_KABZG111.Text = "Projektzuschläge"
        Me.tsf_KABZG111.ToolTipText = "Verwaltung der Projektzuschläge inkl. der %-Sätze für das Formblatt 221 (EFB 1)." &
    vbCrLf
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KABML220
        '
        Me.tsm_KABML220.Name = "tsm_KABML220"
        Me.tsm_KABML220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABML220.Text = "&Mittellohnberechnung"
        Me.tsm_KABML220.ToolTipText = "Ermittlung des Kalkulatorischen Mittellohnes auf Basis der Tariftabelle"
        '
        'tsm_KABUB220
        '
        Me.tsm_KABUB220.Name = "tsm_KABUB220"
        Me.tsm_KABUB220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABUB220.Text = "Baustellen&gemeinkosten"
        Me.tsm_KABUB220.ToolTipText = "Ermittlung der Baustellengemeinkosten/BGK Faktor"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KABUR255
        '
        Me.tsm_KABUR255.Name = "tsm_KABUR255"
        Me.tsm_KABUR255.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABUR255.Text = "Urkalkulation"
        Me.tsm_KABUR255.ToolTipText = "Anzeigen|Drucken der Kalkulation"
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(389, 24)
        Me.tsm_EXCEL.Text = "Kalkulation-->Excel"
        Me.tsm_EXCEL.ToolTipText = "Die Kalkulation wird nach Excel und/oder in die Bauakte übernommen "
        Me.tsm_EXCEL.Visible = False
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KABPU220
        '
        Me.tsm_KABPU220.Name = "tsm_KABPU220"
        Me.tsm_KABPU220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABPU220.Text = "Positionsumsatzabgaben"
        Me.tsm_KABPU220.ToolTipText = "Eingabe von abzugebenden Beträgen bei gewählten Positionen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Die Summe dieser Beträ" &
    "ge wird anschließend auf alle/gewählte Positionen umgelegt."
        '
        'tsm_KABUM218
        '
        Me.tsm_KABUM218.Name = "tsm_KABUM218"
        Me.tsm_KABUM218.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABUM218.Text = "Umlageverteilung-->Positionen"
        Me.tsm_KABUM218.ToolTipText = "Umlage aus Fiktivpositionen/Eingabebeträgen auf alle oder ausgewählte Positionen " &
    "des LV's"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KABPA218
        '
        Me.tsm_KABPA218.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABPA218.Image = My.Resources.Resources.forwd_16
        Me.tsm_KABPA218.Name = "tsm_KABPA218"
        Me.tsm_KABPA218.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABPA218.Text = "Preis&aktualisierung | Massennachweis"
        Me.tsm_KABPA218.ToolTipText = "Preisaktualisierung (Material...) | Massennachweis | Suchen nach bestimmten EKT's..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KABLE220
        '
        Me.tsm_KABLE220.Name = "tsm_KABLE220"
        Me.tsm_KABLE220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABLE220.Text = "EKT Liste"
        Me.tsm_KABLE220.ToolTipText = "Liste aller EKT's"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(389, 24)
        Me.tsm_F.Text = "Position &finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit einem Klick übernehmen oder mit 'En" &
    "ter' in die Trefferliste verzweigen und mit den Pfeiltasten wählen. Mit 'ESC' o" &
    "der 'F7'  abbrechen."
        '
        'tsm_KABZW215
        '
        Me.tsm_KABZW215.Name = "tsm_KABZW215"
        Me.tsm_KABZW215.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABZW215.Text = "&Zielwertsuche"
        Me.tsm_KABZW215.ToolTipText = "Beliebigen EP vorgeben"
        '
        'tsm_KABNO220
        '
        Me.tsm_KABNO220.Name = "tsm_KABNO220"
        Me.tsm_KABNO220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABNO220.Text = "Nachtrags&optimierung"
        '
        'tsm_KABPF220
        '
        Me.tsm_KABPF220.Name = "tsm_KABPF220"
        Me.tsm_KABPF220.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABPF220.Text = "Positions&faktoren"
        Me.tsm_KABPF220.ToolTipText = "Multiplikation von Einheitspreisen"
        '
        'tsm_KABPV215
        '
        Me.tsm_KABPV215.Name = "tsm_KABPV215"
        Me.tsm_KABPV215.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KABPV215.Text = "Positions&variablen"
        Me.tsm_KABPV215.ToolTipText = "Aufrufen der Positionsvariablen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(389, 24)
        Me.tsm_PRSUCH.Text = "&Referenzprojekte"
        Me.tsm_PRSUCH.ToolTipText = "Referenzprojekte definieren oder hinzufügen"
        '
        'tsm_PRNEU
        '
        Me.tsm_PRNEU.Name = "tsm_PRNEU"
        Me.tsm_PRNEU.Size = New System.Drawing.Size(389, 24)
        Me.tsm_PRNEU.Text = "Projekt&wechsel"
        Me.tsm_PRNEU.ToolTipText = "Anderes Projekt aufrufen"
        '
        'ToolStripSeparator73
        '
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_LOE_TL
        '
        Me.tsm_LOE_TL.Name = "tsm_LOE_TL"
        Me.tsm_LOE_TL.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsm_LOE_TL.Size = New System.Drawing.Size(389, 24)
        Me.tsm_LOE_TL.Text = "Löschen TL"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_KASSM025
        '
        Me.tsm_KASSM025.Name = "tsm_KASSM025"
        Me.tsm_KASSM025.Size = New System.Drawing.Size(389, 24)
        Me.tsm_KASSM025.Text = "Stammdaten&masken"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_Umschalten
        '
        Me.tsm_Umschalten.Image = CType(resources.GetObject("tsm_Umschalten.Image"), System.Drawing.Image)
        Me.tsm_Umschalten.Name = "tsm_Umschalten"
        Me.tsm_Umschalten.Size = New System.Drawing.Size(389, 24)
        Me.tsm_Umschalten.Text = "Positionsanzeige &umschalten"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(389, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(389, 24)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_FARBE_TK215
        '
        Me.tsm_FARBE_TK215.Name = "tsm_FARBE_TK215"
        Me.tsm_FARBE_TK215.Size = New System.Drawing.Size(389, 24)
        Me.tsm_FARBE_TK215.Text = "Maskenhintergrund [240,240,240]"
        Me.tsm_FARBE_TK215.ToolTipText = "Festlegung der Maskenhintergrundfarbe"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(386, 6)
        '
        'tsm_DRUCKEN
        '
        Me.tsm_DRUCKEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator75, Me.tsm_KAL250, Me.tsm_KAL255, Me.ToolStripSeparator32, Me.tsm_KAL265, Me.tsm_KAL266, Me.ToolStripSeparator38, Me.tsm_KAL268, Me.ToolStripSeparator43})
        Me.tsm_DRUCKEN.Name = "tsm_DRUCKEN"
        Me.tsm_DRUCKEN.Size = New System.Drawing.Size(75, 24)
        Me.tsm_DRUCKEN.Text = "&Drucken"
        '
        'ToolStripSeparator75
        '
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(289, 6)
        '
        'tsm_KAL250
        '
        Me.tsm_KAL250.Name = "tsm_KAL250"
        Me.tsm_KAL250.Size = New System.Drawing.Size(292, 24)
        Me.tsm_KAL250.Text = "250 Angebot"
        '
        'tsm_KAL255
        '
        Me.tsm_KAL255.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KAL255_1OZ})
        Me.tsm_KAL255.Name = "tsm_KAL255"
        Me.tsm_KAL255.Size = New System.Drawing.Size(292, 24)
        Me.tsm_KAL255.Text = "255 Urkalkulation"
        '
        'tsm_KAL255_1OZ
        '
        Me.tsm_KAL255_1OZ.CheckOnClick = True
        Me.tsm_KAL255_1OZ.Name = "tsm_KAL255_1OZ"
        Me.tsm_KAL255_1OZ.Size = New System.Drawing.Size(182, 24)
        Me.tsm_KAL255_1OZ.Text = "Nur aktuelle OZ"
        Me.tsm_KAL255_1OZ.ToolTipText = "Aktiviert: Es wird nur die gerade angezeigte Positionen gedruckt."
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(289, 6)
        '
        'tsm_KAL265
        '
        Me.tsm_KAL265.Name = "tsm_KAL265"
        Me.tsm_KAL265.Size = New System.Drawing.Size(292, 24)
        Me.tsm_KAL265.Text = "265 Formblatt 221 [EFB &1a]"
        '
        'tsm_KAL266
        '
        Me.tsm_KAL266.Name = "tsm_KAL266"
        Me.tsm_KAL266.Size = New System.Drawing.Size(292, 24)
        Me.tsm_KAL266.Text = "266 Formblatt 223 [EFB Preis &2]"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(289, 6)
        '
        'tsm_KAL268
        '
        Me.tsm_KAL268.Name = "tsm_KAL268"
        Me.tsm_KAL268.Size = New System.Drawing.Size(292, 24)
        Me.tsm_KAL268.Text = "268 Nachunternehmerleistungen"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(289, 6)
        '
        'tsm_SUCHEN
        '
        Me.tsm_SUCHEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_1O, Me.ToolStripSeparator42, Me.tsnOhne, Me.tsmNegativ, Me.tsmFestpreis, Me.tsmWiedervorlage, Me.ToolStripSeparator48, Me.tsm_GP, Me.tsm_EP, Me.tsm_LV, Me.ToolStripSeparator49, Me.tsmAlle, Me.tsm_POSUCH, Me.ToolStripSeparator4, Me.tsm_Textsuche, Me.ToolStripSeparator13})
        Me.tsm_SUCHEN.Name = "tsm_SUCHEN"
        Me.tsm_SUCHEN.Size = New System.Drawing.Size(175, 24)
        Me.tsm_SUCHEN.Text = "Suchen nach Positionen"
        Me.tsm_SUCHEN.ToolTipText = "Suchen nach verschiedenen Kriterien [Positionen, Material...]"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_1O
        '
        Me.tsm_1O.Name = "tsm_1O"
        Me.tsm_1O.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_1O.Size = New System.Drawing.Size(320, 24)
        Me.tsm_1O.Text = "... 1. nichtkalkulierte Position "
        Me.tsm_1O.ToolTipText = "Suchen nach der 1. nichtkalkulierten Position"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(317, 6)
        '
        'tsnOhne
        '
        Me.tsnOhne.Name = "tsnOhne"
        Me.tsnOhne.Size = New System.Drawing.Size(320, 24)
        Me.tsnOhne.Text = "... ohne Preise"
        Me.tsnOhne.ToolTipText = "Suchen nach Positionen ohne Kalkulierten EP bzw. ohne Festpreis"
        '
        'tsmNegativ
        '
        Me.tsmNegativ.Name = "tsmNegativ"
        Me.tsmNegativ.Size = New System.Drawing.Size(320, 24)
        Me.tsmNegativ.Text = "... mit negativen Preisen"
        '
        'tsmFestpreis
        '
        Me.tsmFestpreis.Name = "tsmFestpreis"
        Me.tsmFestpreis.Size = New System.Drawing.Size(320, 24)
        Me.tsmFestpreis.Text = "... mit Festpreisen"
        '
        'tsmWiedervorlage
        '
        Me.tsmWiedervorlage.Image = CType(resources.GetObject("tsmWiedervorlage.Image"), System.Drawing.Image)
        Me.tsmWiedervorlage.Name = "tsmWiedervorlage"
        Me.tsmWiedervorlage.Size = New System.Drawing.Size(320, 24)
        Me.tsmWiedervorlage.Text = "... zur Wiedervorlage"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_GP
        '
        Me.tsm_GP.Name = "tsm_GP"
        Me.tsm_GP.Size = New System.Drawing.Size(320, 24)
        Me.tsm_GP.Text = "... nach GP's"
        '
        'tsm_EP
        '
        Me.tsm_EP.Name = "tsm_EP"
        Me.tsm_EP.Size = New System.Drawing.Size(320, 24)
        Me.tsm_EP.Text = "... nach EP's"
        Me.tsm_EP.ToolTipText = "Sortierung nach kalkuliertem EP abwärts"
        '
        'tsm_LV
        '
        Me.tsm_LV.Name = "tsm_LV"
        Me.tsm_LV.Size = New System.Drawing.Size(320, 24)
        Me.tsm_LV.Text = "... nach LV Mengen"
        Me.tsm_LV.ToolTipText = "Sortierung nach grössten LV Mengen abwärts"
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(317, 6)
        '
        'tsmAlle
        '
        Me.tsmAlle.Name = "tsmAlle"
        Me.tsmAlle.Size = New System.Drawing.Size(320, 24)
        Me.tsmAlle.Text = "... alle anzeigen"
        '
        'tsm_POSUCH
        '
        Me.tsm_POSUCH.Image = CType(resources.GetObject("tsm_POSUCH.Image"), System.Drawing.Image)
        Me.tsm_POSUCH.Name = "tsm_POSUCH"
        Me.tsm_POSUCH.Size = New System.Drawing.Size(320, 24)
        Me.tsm_POSUCH.Text = "... weitere Suchmöglichkeiten"
        Me.tsm_POSUCH.ToolTipText = "NEP Positionen, Positionsarten, Suchen nach..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_Textsuche
        '
        Me.tsm_Textsuche.AcceptsReturn = True
        Me.tsm_Textsuche.AcceptsTab = True
        Me.tsm_Textsuche.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_Textsuche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_Textsuche.Name = "tsm_Textsuche"
        Me.tsm_Textsuche.Size = New System.Drawing.Size(170, 27)
        Me.tsm_Textsuche.ToolTipText = "Suchen nach Text"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator76, Me.tsm_OZANZ, Me.tsm_POS, Me.tsm_TL, Me.ToolStripSeparator16, Me.tsm_MA, Me.tsm_GE, Me.tsm_LO, Me.tsm_ST, Me.ToolStripSeparator17, Me.tsm_PV, Me.tsm_EX215, Me.tsm_SU, Me.ToolStripSeparator19, Me.tsm_AUFMIT, Me.ToolStripSeparator79})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(121, 24)
        Me.tsm_AUF.Text = "&Aufsetzen mit..."
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_OZANZ.Size = New System.Drawing.Size(281, 24)
        Me.tsm_OZANZ.Text = "Positionse&xplorer"
        '
        'tsm_POS
        '
        Me.tsm_POS.Name = "tsm_POS"
        Me.tsm_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_POS.Size = New System.Drawing.Size(281, 24)
        Me.tsm_POS.Text = "Positions&nummer"
        '
        'tsm_TL
        '
        Me.tsm_TL.Name = "tsm_TL"
        Me.tsm_TL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsm_TL.Size = New System.Drawing.Size(281, 24)
        Me.tsm_TL.Text = "&Teilleistungen"
        Me.tsm_TL.ToolTipText = "Anzeige der Teilleistungen der Position"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_MA
        '
        Me.tsm_MA.Name = "tsm_MA"
        Me.tsm_MA.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_MA.Size = New System.Drawing.Size(281, 24)
        Me.tsm_MA.Text = "&Material"
        '
        'tsm_GE
        '
        Me.tsm_GE.Name = "tsm_GE"
        Me.tsm_GE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsm_GE.Size = New System.Drawing.Size(281, 24)
        Me.tsm_GE.Text = "&Gerät"
        '
        'tsm_LO
        '
        Me.tsm_LO.Name = "tsm_LO"
        Me.tsm_LO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_LO.Size = New System.Drawing.Size(281, 24)
        Me.tsm_LO.Text = "&Lohn"
        '
        'tsm_ST
        '
        Me.tsm_ST.Name = "tsm_ST"
        Me.tsm_ST.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.tsm_ST.Size = New System.Drawing.Size(281, 24)
        Me.tsm_ST.Text = "&Stammteilleistungen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_PV
        '
        Me.tsm_PV.Name = "tsm_PV"
        Me.tsm_PV.Size = New System.Drawing.Size(281, 24)
        Me.tsm_PV.Text = "Projekt&variable"
        '
        'tsm_EX215
        '
        Me.tsm_EX215.Name = "tsm_EX215"
        Me.tsm_EX215.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_EX215.Size = New System.Drawing.Size(281, 24)
        Me.tsm_EX215.Text = "Kopieren aus Referenz"
        '
        'tsm_SU
        '
        Me.tsm_SU.Name = "tsm_SU"
        Me.tsm_SU.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_SU.Size = New System.Drawing.Size(281, 24)
        Me.tsm_SU.Text = "Such&begriff"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_AUFMIT
        '
        Me.tsm_AUFMIT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator81, Me.tsm_AUF_MIT_ART, Me.tsm_AUF_MIT_SNR, Me.tsm_AUF_MIT_BEZ, Me.ToolStripSeparator20, Me.tsm_AUF_MIT_KA1, Me.tsm_AUF_MIT_KA2, Me.tsm_AUF_MIT_KA3, Me.tsm_AUF_MIT_KA4, Me.tsm_AUF_MIT_KA5, Me.tsm_AUF_MIT_KA6, Me.tsm_AUF_MIT_KA7, Me.tsm_AUF_MIT_KA8, Me.tsm_AUF_MIT_KA9, Me.ToolStripSeparator80})
        Me.tsm_AUFMIT.Name = "tsm_AUFMIT"
        Me.tsm_AUFMIT.Size = New System.Drawing.Size(281, 24)
        Me.tsm_AUFMIT.Text = "Aufsetzen in TL..."
        Me.tsm_AUFMIT.ToolTipText = "Wahl des Aufsetzpunktes beim Erfassen von TL"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(177, 6)
        '
        'tsm_AUF_MIT_ART
        '
        Me.tsm_AUF_MIT_ART.CheckOnClick = True
        Me.tsm_AUF_MIT_ART.Name = "tsm_AUF_MIT_ART"
        Me.tsm_AUF_MIT_ART.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_ART.Text = "&Art"
        '
        'tsm_AUF_MIT_SNR
        '
        Me.tsm_AUF_MIT_SNR.CheckOnClick = True
        Me.tsm_AUF_MIT_SNR.Name = "tsm_AUF_MIT_SNR"
        Me.tsm_AUF_MIT_SNR.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_SNR.Text = "&Stammnummer"
        '
        'tsm_AUF_MIT_BEZ
        '
        Me.tsm_AUF_MIT_BEZ.CheckOnClick = True
        Me.tsm_AUF_MIT_BEZ.Name = "tsm_AUF_MIT_BEZ"
        Me.tsm_AUF_MIT_BEZ.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_BEZ.Text = "&Bezeichnung"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(177, 6)
        '
        'tsm_AUF_MIT_KA1
        '
        Me.tsm_AUF_MIT_KA1.CheckOnClick = True
        Me.tsm_AUF_MIT_KA1.Name = "tsm_AUF_MIT_KA1"
        Me.tsm_AUF_MIT_KA1.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA1.Text = "Kostenart &1"
        '
        'tsm_AUF_MIT_KA2
        '
        Me.tsm_AUF_MIT_KA2.CheckOnClick = True
        Me.tsm_AUF_MIT_KA2.Name = "tsm_AUF_MIT_KA2"
        Me.tsm_AUF_MIT_KA2.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA2.Text = "Kostenart &2"
        '
        'tsm_AUF_MIT_KA3
        '
        Me.tsm_AUF_MIT_KA3.CheckOnClick = True
        Me.tsm_AUF_MIT_KA3.Name = "tsm_AUF_MIT_KA3"
        Me.tsm_AUF_MIT_KA3.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA3.Text = "Kostenart &3"
        '
        'tsm_AUF_MIT_KA4
        '
        Me.tsm_AUF_MIT_KA4.CheckOnClick = True
        Me.tsm_AUF_MIT_KA4.Name = "tsm_AUF_MIT_KA4"
        Me.tsm_AUF_MIT_KA4.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA4.Text = "Kostenart &4"
        '
        'tsm_AUF_MIT_KA5
        '
        Me.tsm_AUF_MIT_KA5.CheckOnClick = True
        Me.tsm_AUF_MIT_KA5.Name = "tsm_AUF_MIT_KA5"
        Me.tsm_AUF_MIT_KA5.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA5.Text = "Kostenart &5"
        '
        'tsm_AUF_MIT_KA6
        '
        Me.tsm_AUF_MIT_KA6.CheckOnClick = True
        Me.tsm_AUF_MIT_KA6.Name = "tsm_AUF_MIT_KA6"
        Me.tsm_AUF_MIT_KA6.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA6.Text = "Kostenart &6"
        '
        'tsm_AUF_MIT_KA7
        '
        Me.tsm_AUF_MIT_KA7.CheckOnClick = True
        Me.tsm_AUF_MIT_KA7.Name = "tsm_AUF_MIT_KA7"
        Me.tsm_AUF_MIT_KA7.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA7.Text = "Kostenart &7"
        '
        'tsm_AUF_MIT_KA8
        '
        Me.tsm_AUF_MIT_KA8.CheckOnClick = True
        Me.tsm_AUF_MIT_KA8.Name = "tsm_AUF_MIT_KA8"
        Me.tsm_AUF_MIT_KA8.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA8.Text = "Kostenart &8"
        '
        'tsm_AUF_MIT_KA9
        '
        Me.tsm_AUF_MIT_KA9.CheckOnClick = True
        Me.tsm_AUF_MIT_KA9.Name = "tsm_AUF_MIT_KA9"
        Me.tsm_AUF_MIT_KA9.Size = New System.Drawing.Size(180, 24)
        Me.tsm_AUF_MIT_KA9.Text = "Kostenart &9"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(177, 6)
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_BTEXTE
        '
        Me.tsm_BTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator52, Me.tst_T1, Me.tst_T2, Me.tst_T3, Me.tst_T4, Me.tst_T5, Me.tst_T6, Me.tst_T7, Me.tst_T8, Me.tst_T9, Me.tst_T0, Me.ToolStripSeparator34})
        Me.tsm_BTEXTE.Name = "tsm_BTEXTE"
        Me.tsm_BTEXTE.Size = New System.Drawing.Size(112, 24)
        Me.tsm_BTEXTE.Text = "&Benutzertexte"
        Me.tsm_BTEXTE.ToolTipText = "Benutzertexte 1,2,...,9: Aufruf in der TL z.B. '+1':Holt den 1.Benutzertext in de" &
    "n Text der TL."
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(257, 6)
        '
        'tst_T1
        '
        Me.tst_T1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T1.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T1.ForeColor = System.Drawing.Color.Blue
        Me.tst_T1.MaxLength = 56
        Me.tst_T1.Name = "tst_T1"
        Me.tst_T1.Size = New System.Drawing.Size(200, 25)
        Me.tst_T1.ToolTipText = "Benutzertext 1-->TL"
        '
        'tst_T2
        '
        Me.tst_T2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T2.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T2.ForeColor = System.Drawing.Color.Blue
        Me.tst_T2.MaxLength = 56
        Me.tst_T2.Name = "tst_T2"
        Me.tst_T2.Size = New System.Drawing.Size(200, 25)
        Me.tst_T2.ToolTipText = "Benutzertext 2"
        '
        'tst_T3
        '
        Me.tst_T3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T3.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T3.ForeColor = System.Drawing.Color.Blue
        Me.tst_T3.MaxLength = 56
        Me.tst_T3.Name = "tst_T3"
        Me.tst_T3.Size = New System.Drawing.Size(200, 25)
        Me.tst_T3.ToolTipText = "Benutzertext 3"
        '
        'tst_T4
        '
        Me.tst_T4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T4.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T4.ForeColor = System.Drawing.Color.Blue
        Me.tst_T4.MaxLength = 56
        Me.tst_T4.Name = "tst_T4"
        Me.tst_T4.Size = New System.Drawing.Size(200, 25)
        Me.tst_T4.ToolTipText = "Benutzertext 4"
        '
        'tst_T5
        '
        Me.tst_T5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T5.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T5.ForeColor = System.Drawing.Color.Blue
        Me.tst_T5.MaxLength = 56
        Me.tst_T5.Name = "tst_T5"
        Me.tst_T5.Size = New System.Drawing.Size(200, 25)
        Me.tst_T5.ToolTipText = "Benutzertext 5"
        '
        'tst_T6
        '
        Me.tst_T6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T6.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T6.ForeColor = System.Drawing.Color.Blue
        Me.tst_T6.MaxLength = 56
        Me.tst_T6.Name = "tst_T6"
        Me.tst_T6.Size = New System.Drawing.Size(200, 25)
        Me.tst_T6.ToolTipText = "Benutzertext 6"
        '
        'tst_T7
        '
        Me.tst_T7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T7.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T7.ForeColor = System.Drawing.Color.Blue
        Me.tst_T7.MaxLength = 56
        Me.tst_T7.Name = "tst_T7"
        Me.tst_T7.Size = New System.Drawing.Size(200, 25)
        Me.tst_T7.ToolTipText = "Benutzertext 7"
        '
        'tst_T8
        '
        Me.tst_T8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T8.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T8.ForeColor = System.Drawing.Color.Blue
        Me.tst_T8.MaxLength = 56
        Me.tst_T8.Name = "tst_T8"
        Me.tst_T8.Size = New System.Drawing.Size(200, 25)
        Me.tst_T8.ToolTipText = "Benutzertext 8"
        '
        'tst_T9
        '
        Me.tst_T9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T9.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T9.ForeColor = System.Drawing.Color.Blue
        Me.tst_T9.MaxLength = 56
        Me.tst_T9.Name = "tst_T9"
        Me.tst_T9.Size = New System.Drawing.Size(200, 25)
        Me.tst_T9.ToolTipText = "Benutzertext 9"
        '
        'tst_T0
        '
        Me.tst_T0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_T0.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_T0.ForeColor = System.Drawing.Color.Blue
        Me.tst_T0.MaxLength = 56
        Me.tst_T0.Name = "tst_T0"
        Me.tst_T0.Size = New System.Drawing.Size(200, 25)
        Me.tst_T0.ToolTipText = "Benutzertext 10"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator78, Me.tsm_BATCH, Me.tsm_STUSU, Me.tsm_TLSUM, Me.ToolStripSeparator41, Me.tsm_PFTA, Me.ToolStripSeparator53, Me.tsm_F8, Me.ToolStripSeparator24, Me.tsm_PR, Me.tsm_NR, Me.tsm_MAZU, Me.ToolStripSeparator61, Me.tsm_EIN, Me.tsm_RWE, Me.tsm_ERG, Me.tsm_FXX, Me.tsm_SCHRIST, Me.ToolStripSeparator22, Me.tsm_POLI, Me.tsm_ANZ_LT, Me.tsm_KEIHT, Me.ToolStripSeparator9, Me.tsm_UMPR, Me.tsm_SA, Me.tsm_WIEVOR, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator56, Me.tsm_EKT, Me.ToolStripSeparator55, Me.tsm_EKT_AUTO, Me.tsm_EKTTL, Me.tsm_TLEKT, Me.ToolStripSeparator25})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_BATCH
        '
        Me.tsm_BATCH.CheckOnClick = True
        Me.tsm_BATCH.Name = "tsm_BATCH"
        Me.tsm_BATCH.Size = New System.Drawing.Size(438, 24)
        Me.tsm_BATCH.Text = "Bei Programmstart: Listen im Hintergrund laden"
        Me.tsm_BATCH.ToolTipText = "Aktiviert: Beim Programmstart werden diverse Listen im Hintergrund geladen."
        '
        'tsm_STUSU
        '
        Me.tsm_STUSU.CheckOnClick = True
        Me.tsm_STUSU.Name = "tsm_STUSU"
        Me.tsm_STUSU.Size = New System.Drawing.Size(438, 24)
        Me.tsm_STUSU.Text = "&Anzeigen Stufensummen"
        Me.tsm_STUSU.ToolTipText = "Aktiviert: Beim Anklicken einer Stufe werden die Stufensummen berechnet. Nicht ak" &
    "tiviert: Es wird die 1.Position der Stufe angezeigt."
        '
        'tsm_TLSUM
        '
        Me.tsm_TLSUM.CheckOnClick = True
        Me.tsm_TLSUM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_TLSUM_N, Me.tsm_TLSUM_B, Me.ToolStripSeparator23, Me.tsm_TL020, Me.tsm_TL040, Me.tsm_TL060, Me.tsm_TL080, Me.tsm_TL100, Me.ToolStripSeparator54})
        Me.tsm_TLSUM.Name = "tsm_TLSUM"
        Me.tsm_TLSUM.Size = New System.Drawing.Size(438, 24)
        Me.tsm_TLSUM.Text = "Anzeigen TL Summen"
        Me.tsm_TLSUM.ToolTipText = "Aktiviert: Die Summen der Kostenarten 1,2... werden angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(181, 6)
        '
        'tsm_TLSUM_N
        '
        Me.tsm_TLSUM_N.CheckOnClick = True
        Me.tsm_TLSUM_N.Name = "tsm_TLSUM_N"
        Me.tsm_TLSUM_N.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TLSUM_N.Text = "Nettowerte"
        Me.tsm_TLSUM_N.ToolTipText = "Aktiviert: Die Summen der TL werden 'ohne' Zuschläge angezeigt."
        '
        'tsm_TLSUM_B
        '
        Me.tsm_TLSUM_B.CheckOnClick = True
        Me.tsm_TLSUM_B.Name = "tsm_TLSUM_B"
        Me.tsm_TLSUM_B.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TLSUM_B.Text = "Bruttowerte"
        Me.tsm_TLSUM_B.ToolTipText = "Aktiviert: Die Summen der TL werden 'mit' Zuschlägen angezeigt."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(181, 6)
        '
        'tsm_TL020
        '
        Me.tsm_TL020.CheckOnClick = True
        Me.tsm_TL020.Name = "tsm_TL020"
        Me.tsm_TL020.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TL020.Text = "TL Vorgabe: 20"
        Me.tsm_TL020.ToolTipText = "Es werden '20' Eingaben für Teilleistungen vorgegeben"
        '
        'tsm_TL040
        '
        Me.tsm_TL040.CheckOnClick = True
        Me.tsm_TL040.Name = "tsm_TL040"
        Me.tsm_TL040.Size = New System.Drawing.Size(184, 24)
        Me.tsm_TL040.Text = "TL Vorgabe: 40"
        Me.tsm_TL040.ToolTipText = "Es werden '40' Eingaben für Teilleistungen vorgegeben"

    End Sub

End Class
