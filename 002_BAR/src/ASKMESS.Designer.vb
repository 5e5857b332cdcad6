Partial Class ASKMESS
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Sie kann mit dem Windows Form-Designer geändert werden.  Das Bearbeiten mit dem 
    'Code-Editor ist nicht möglich.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Definition eigener Benutzertexte für diese Meldung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ASKMESS))
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ASKMESS_TEXT = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.LB_Datum = New CYLARIA.ENTW.iBS.iBSLabel
        Me.LB_RNR = New CYLARIA.ENTW.iBS.iBSLabel
        Me.RNR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LB_BKR = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_BKR = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.F1 = New Infragistics.Win.Misc.UltraButton
        Me.F2 = New Infragistics.Win.Misc.UltraButton
        Me.F3 = New Infragistics.Win.Misc.UltraButton
        Me.F4 = New Infragistics.Win.Misc.UltraButton
        Me.F5 = New Infragistics.Win.Misc.UltraButton
        Me.F6 = New Infragistics.Win.Misc.UltraButton
        Me.ts_PGM = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator100 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator101 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_HardCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator102 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_E = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_E_00 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_E_01 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_02 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_03 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_04 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_05 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_06 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_07 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_E_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_W = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_W_00 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_W_01 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_02 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_03 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_04 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_05 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_06 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_07 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_W_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_F = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_F_00 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_F_01 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_02 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_03 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_04 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_05 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_06 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_07 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_F_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_I = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_I_00 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_I_01 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_02 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_03 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_04 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_05 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_06 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_07 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_I_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_FONT = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmi_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FETT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ANIMIERT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_OPT = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MAUTO = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_LINKS = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tscb_TFARBE = New System.Windows.Forms.ToolStripComboBox
        Me.tscb_HFARBE = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_FV = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer
        Me.ASKMESS_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.DD_ART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.CB_GUT = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB_P1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.LB_P2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_UST = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.LEI = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LB_PASSWORT = New CYLARIA.ENTW.iBS.iBSLabel
        Me.PASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        CType(Me.DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts_PGM.SuspendLayout()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.ASKMESS_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_UST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LEI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ASKMESS_TEXT
        '
        Me.ASKMESS_TEXT.BackColor = System.Drawing.Color.White
        Me.ASKMESS_TEXT.iBSMerkmal01 = Nothing
        Me.ASKMESS_TEXT.iBSMerkmal02 = Nothing
        Me.ASKMESS_TEXT.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.ASKMESS_TEXT.Location = New System.Drawing.Point(14, 18)
        Me.ASKMESS_TEXT.Name = "ASKMESS_TEXT"
        Me.ASKMESS_TEXT.Size = New System.Drawing.Size(94, 62)
        Me.ASKMESS_TEXT.TabIndex = 260
        '
        'DATUM
        '
        Me.DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.DATUM.AutoSize = False
        Me.DATUM.iBSAutoSelect = True
        Me.DATUM.iBSFNr = 0
        Me.DATUM.iBSMerkmal01 = Nothing
        Me.DATUM.iBSMerkmal02 = Nothing
        Me.DATUM.iBSPruefStatus = Nothing
        Me.DATUM.iBSSMOD_ok = False
        Me.DATUM.Location = New System.Drawing.Point(136, 6)
        Me.DATUM.Name = "DATUM"
        Me.DATUM.Size = New System.Drawing.Size(94, 20)
        Me.DATUM.TabIndex = 10
        UltraToolTipInfo1.ToolTipTextFormatted = "Das hier eingegebene Datum <span style=""text-decoration:underline;"">überschreibt</" & _
            "span> das in den Berichtsdatenzeilen vorhandene Datum!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DATUM, UltraToolTipInfo1)
        '
        'LB_Datum
        '
        Me.LB_Datum.iBSMerkmal01 = Nothing
        Me.LB_Datum.iBSMerkmal02 = Nothing
        Me.LB_Datum.Location = New System.Drawing.Point(10, 6)
        Me.LB_Datum.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LB_Datum.Name = "LB_Datum"
        Me.LB_Datum.Size = New System.Drawing.Size(128, 20)
        Me.LB_Datum.TabIndex = 370
        Me.LB_Datum.Text = "Leistungsdatum • Text"
        Me.LB_Datum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_RNR
        '
        Me.LB_RNR.iBSMerkmal01 = Nothing
        Me.LB_RNR.iBSMerkmal02 = Nothing
        Me.LB_RNR.Location = New System.Drawing.Point(10, 46)
        Me.LB_RNR.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LB_RNR.Name = "LB_RNR"
        Me.LB_RNR.Size = New System.Drawing.Size(128, 20)
        Me.LB_RNR.TabIndex = 372
        Me.LB_RNR.Text = "Ab Nummer • MWSt"
        Me.LB_RNR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RNR
        '
        Me.RNR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.RNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RNR.iBSAutoSelect = False
        Me.RNR.iBSFNr = 0
        Me.RNR.iBSMerkmal01 = Nothing
        Me.RNR.iBSMerkmal02 = Nothing
        Me.RNR.iBSPruefStatus = Nothing
        Me.RNR.iBSSMOD_ok = False
        Me.RNR.Location = New System.Drawing.Point(136, 46)
        Me.RNR.MaxLength = 10
        Me.RNR.Name = "RNR"
        Me.RNR.Size = New System.Drawing.Size(94, 21)
        Me.RNR.TabIndex = 12
        Me.RNR.WordWrap = False
        '
        'LB_BKR
        '
        Me.LB_BKR.iBSMerkmal01 = Nothing
        Me.LB_BKR.iBSMerkmal02 = Nothing
        Me.LB_BKR.Location = New System.Drawing.Point(10, 26)
        Me.LB_BKR.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LB_BKR.Name = "LB_BKR"
        Me.LB_BKR.Size = New System.Drawing.Size(128, 20)
        Me.LB_BKR.TabIndex = 374
        Me.LB_BKR.Text = "Zielbelegkreis"
        Me.LB_BKR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_BKR
        '
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DD_BKR.Appearance = Appearance1
        Me.DD_BKR.AutoSize = False
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_BKR.DisplayLayout.Appearance = Appearance2
        Me.DD_BKR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_BKR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.DD_BKR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.DD_BKR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_BKR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_BKR.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_BKR.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.DD_BKR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_BKR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_BKR.DisplayLayout.Override.CellAppearance = Appearance9
        Me.DD_BKR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_BKR.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.DD_BKR.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.DD_BKR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_BKR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.DD_BKR.DisplayLayout.Override.RowAppearance = Appearance12
        Me.DD_BKR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_BKR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.DD_BKR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_BKR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_BKR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_BKR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_BKR.iBSMerkmal01 = Nothing
        Me.DD_BKR.iBSMerkmal02 = Nothing
        Me.DD_BKR.Location = New System.Drawing.Point(136, 26)
        Me.DD_BKR.Name = "DD_BKR"
        Me.DD_BKR.Size = New System.Drawing.Size(320, 20)
        Me.DD_BKR.TabIndex = 11
        '
        'F1
        '
        Me.F1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance14.TextHAlignAsString = "Left"
        Me.F1.Appearance = Appearance14
        Me.F1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.F1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F1.Location = New System.Drawing.Point(609, 4)
        Me.F1.Margin = New System.Windows.Forms.Padding(2)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(16, 81)
        Me.F1.TabIndex = 1
        '
        'F2
        '
        Me.F2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance15.TextHAlignAsString = "Left"
        Me.F2.Appearance = Appearance15
        Me.F2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.F2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F2.Location = New System.Drawing.Point(630, 4)
        Me.F2.Margin = New System.Windows.Forms.Padding(2)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(16, 81)
        Me.F2.TabIndex = 2
        '
        'F3
        '
        Me.F3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance16.TextHAlignAsString = "Left"
        Me.F3.Appearance = Appearance16
        Me.F3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.F3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F3.Location = New System.Drawing.Point(651, 4)
        Me.F3.Margin = New System.Windows.Forms.Padding(2)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(16, 81)
        Me.F3.TabIndex = 3
        '
        'F4
        '
        Me.F4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance17.TextHAlignAsString = "Left"
        Me.F4.Appearance = Appearance17
        Me.F4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.F4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F4.Location = New System.Drawing.Point(671, 4)
        Me.F4.Margin = New System.Windows.Forms.Padding(2)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(16, 81)
        Me.F4.TabIndex = 4
        '
        'F5
        '
        Me.F5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance18.TextHAlignAsString = "Left"
        Me.F5.Appearance = Appearance18
        Me.F5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.F5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F5.Location = New System.Drawing.Point(692, 4)
        Me.F5.Margin = New System.Windows.Forms.Padding(2)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(16, 81)
        Me.F5.TabIndex = 5
        '
        'F6
        '
        Me.F6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance19.TextHAlignAsString = "Left"
        Me.F6.Appearance = Appearance19
        Me.F6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.F6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F6.Location = New System.Drawing.Point(713, 4)
        Me.F6.Margin = New System.Windows.Forms.Padding(2)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(16, 81)
        Me.F6.TabIndex = 6
        '
        'ts_PGM
        '
        Me.ts_PGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsb_CALC, Me.ToolStripSeparator100, Me.tsb_EDITOR, Me.ToolStripSeparator101, Me.tsb_HardCopy, Me.ToolStripSeparator102, Me.tsb_NORM, Me.ToolStripSeparator17, Me.tssb_E, Me.ToolStripSeparator22, Me.tssb_W, Me.ToolStripSeparator18, Me.tssb_F, Me.ToolStripSeparator13, Me.tssb_I, Me.ToolStripSeparator12, Me.tssb_FONT, Me.ToolStripSeparator28, Me.tssb_OPT, Me.ToolStripSeparator23, Me.tsb_FV, Me.ToolStripSeparator27})
        Me.ts_PGM.Location = New System.Drawing.Point(0, 0)
        Me.ts_PGM.Name = "ts_PGM"
        Me.ts_PGM.Size = New System.Drawing.Size(738, 27)
        Me.ts_PGM.TabIndex = 380
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(24, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator100
        '
        Me.ToolStripSeparator100.Name = "ToolStripSeparator100"
        Me.ToolStripSeparator100.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(24, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator101
        '
        Me.ToolStripSeparator101.Name = "ToolStripSeparator101"
        Me.ToolStripSeparator101.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_HardCopy
        '
        Me.tsb_HardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_HardCopy.Image = CType(resources.GetObject("tsb_HardCopy.Image"), System.Drawing.Image)
        Me.tsb_HardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_HardCopy.Name = "tsb_HardCopy"
        Me.tsb_HardCopy.Size = New System.Drawing.Size(24, 24)
        Me.tsb_HardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator102
        '
        Me.ToolStripSeparator102.Name = "ToolStripSeparator102"
        Me.ToolStripSeparator102.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(24, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_E
        '
        Me.tssb_E.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_E.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsmi_E_00, Me.ToolStripSeparator20, Me.tsmi_E_01, Me.tsmi_E_02, Me.tsmi_E_03, Me.tsmi_E_04, Me.tsmi_E_05, Me.tsmi_E_06, Me.tsmi_E_07, Me.tsmi_E_08, Me.tsmi_E_09, Me.tsmi_E_10, Me.ToolStripSeparator21})
        Me.tssb_E.Image = My.Resources.Resources.music_16
        Me.tssb_E.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_E.Name = "tssb_E"
        Me.tssb_E.Size = New System.Drawing.Size(75, 24)
        Me.tssb_E.Text = "Fehler"
        Me.tssb_E.ToolTipText = "Ton bei einer Meldung Typ=Fehler."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_E_00
        '
        Me.tsmi_E_00.CheckOnClick = True
        Me.tsmi_E_00.Name = "tsmi_E_00"
        Me.tsmi_E_00.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_00.Text = "Kein Ton"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_E_01
        '
        Me.tsmi_E_01.CheckOnClick = True
        Me.tsmi_E_01.Name = "tsmi_E_01"
        Me.tsmi_E_01.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_01.Text = "Suup"
        '
        'tsmi_E_02
        '
        Me.tsmi_E_02.CheckOnClick = True
        Me.tsmi_E_02.Name = "tsmi_E_02"
        Me.tsmi_E_02.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_02.Text = "Tür"
        '
        'tsmi_E_03
        '
        Me.tsmi_E_03.CheckOnClick = True
        Me.tsmi_E_03.Name = "tsmi_E_03"
        Me.tsmi_E_03.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_03.Text = "Brunnen"
        '
        'tsmi_E_04
        '
        Me.tsmi_E_04.CheckOnClick = True
        Me.tsmi_E_04.Name = "tsmi_E_04"
        Me.tsmi_E_04.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_04.Text = "Plop"
        '
        'tsmi_E_05
        '
        Me.tsmi_E_05.CheckOnClick = True
        Me.tsmi_E_05.Name = "tsmi_E_05"
        Me.tsmi_E_05.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_05.Text = "Messer"
        '
        'tsmi_E_06
        '
        Me.tsmi_E_06.CheckOnClick = True
        Me.tsmi_E_06.Name = "tsmi_E_06"
        Me.tsmi_E_06.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_06.Text = "Gewehr"
        '
        'tsmi_E_07
        '
        Me.tsmi_E_07.CheckOnClick = True
        Me.tsmi_E_07.Name = "tsmi_E_07"
        Me.tsmi_E_07.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_07.Text = "Pub"
        '
        'tsmi_E_08
        '
        Me.tsmi_E_08.CheckOnClick = True
        Me.tsmi_E_08.Name = "tsmi_E_08"
        Me.tsmi_E_08.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_08.Text = "Wuuusch"
        '
        'tsmi_E_09
        '
        Me.tsmi_E_09.CheckOnClick = True
        Me.tsmi_E_09.Name = "tsmi_E_09"
        Me.tsmi_E_09.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_09.Text = "Sup"
        '
        'tsmi_E_10
        '
        Me.tsmi_E_10.CheckOnClick = True
        Me.tsmi_E_10.Name = "tsmi_E_10"
        Me.tsmi_E_10.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_E_10.Text = "KlickKlack"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(124, 6)
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_W
        '
        Me.tssb_W.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_W.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsmi_W_00, Me.ToolStripSeparator15, Me.tsmi_W_01, Me.tsmi_W_02, Me.tsmi_W_03, Me.tsmi_W_04, Me.tsmi_W_05, Me.tsmi_W_06, Me.tsmi_W_07, Me.tsmi_W_08, Me.tsmi_W_09, Me.tsmi_W_10, Me.ToolStripSeparator16})
        Me.tssb_W.Image = My.Resources.Resources.music_16
        Me.tssb_W.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_W.Name = "tssb_W"
        Me.tssb_W.Size = New System.Drawing.Size(92, 24)
        Me.tssb_W.Text = "Warnung"
        Me.tssb_W.ToolTipText = "Ton bei einer Meldung Typ=Warnung."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_W_00
        '
        Me.tsmi_W_00.CheckOnClick = True
        Me.tsmi_W_00.Name = "tsmi_W_00"
        Me.tsmi_W_00.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_00.Text = "Kein Ton"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_W_01
        '
        Me.tsmi_W_01.CheckOnClick = True
        Me.tsmi_W_01.Name = "tsmi_W_01"
        Me.tsmi_W_01.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_01.Text = "Suup"
        '
        'tsmi_W_02
        '
        Me.tsmi_W_02.CheckOnClick = True
        Me.tsmi_W_02.Name = "tsmi_W_02"
        Me.tsmi_W_02.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_02.Text = "Tür"
        '
        'tsmi_W_03
        '
        Me.tsmi_W_03.CheckOnClick = True
        Me.tsmi_W_03.Name = "tsmi_W_03"
        Me.tsmi_W_03.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_03.Text = "Brunnen"
        '
        'tsmi_W_04
        '
        Me.tsmi_W_04.CheckOnClick = True
        Me.tsmi_W_04.Name = "tsmi_W_04"
        Me.tsmi_W_04.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_04.Text = "Plop"
        '
        'tsmi_W_05
        '
        Me.tsmi_W_05.CheckOnClick = True
        Me.tsmi_W_05.Name = "tsmi_W_05"
        Me.tsmi_W_05.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_05.Text = "Messer"
        '
        'tsmi_W_06
        '
        Me.tsmi_W_06.CheckOnClick = True
        Me.tsmi_W_06.Name = "tsmi_W_06"
        Me.tsmi_W_06.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_06.Text = "Gewehr"
        '
        'tsmi_W_07
        '
        Me.tsmi_W_07.CheckOnClick = True
        Me.tsmi_W_07.Name = "tsmi_W_07"
        Me.tsmi_W_07.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_07.Text = "Pub"
        '
        'tsmi_W_08
        '
        Me.tsmi_W_08.CheckOnClick = True
        Me.tsmi_W_08.Name = "tsmi_W_08"
        Me.tsmi_W_08.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_08.Text = "Wuuusch"
        '
        'tsmi_W_09
        '
        Me.tsmi_W_09.CheckOnClick = True
        Me.tsmi_W_09.Name = "tsmi_W_09"
        Me.tsmi_W_09.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_09.Text = "Sup"
        '
        'tsmi_W_10
        '
        Me.tsmi_W_10.CheckOnClick = True
        Me.tsmi_W_10.Name = "tsmi_W_10"
        Me.tsmi_W_10.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_W_10.Text = "KlickKlack"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(124, 6)
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_F
        '
        Me.tssb_F.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_F.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsmi_F_00, Me.ToolStripSeparator9, Me.tsmi_F_01, Me.tsmi_F_02, Me.tsmi_F_03, Me.tsmi_F_04, Me.tsmi_F_05, Me.tsmi_F_06, Me.tsmi_F_07, Me.tsmi_F_08, Me.tsmi_F_09, Me.tsmi_F_10, Me.ToolStripSeparator11})
        Me.tssb_F.Image = My.Resources.Resources.music_16
        Me.tssb_F.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_F.Name = "tssb_F"
        Me.tssb_F.Size = New System.Drawing.Size(72, 24)
        Me.tssb_F.Text = "Frage"
        Me.tssb_F.ToolTipText = "Ton bei einer Meldung Typ=Frage."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_F_00
        '
        Me.tsmi_F_00.CheckOnClick = True
        Me.tsmi_F_00.Name = "tsmi_F_00"
        Me.tsmi_F_00.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_00.Text = "Kein Ton"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_F_01
        '
        Me.tsmi_F_01.CheckOnClick = True
        Me.tsmi_F_01.Name = "tsmi_F_01"
        Me.tsmi_F_01.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_01.Text = "Suup"
        '
        'tsmi_F_02
        '
        Me.tsmi_F_02.CheckOnClick = True
        Me.tsmi_F_02.Name = "tsmi_F_02"
        Me.tsmi_F_02.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_02.Text = "Tür"
        '
        'tsmi_F_03
        '
        Me.tsmi_F_03.CheckOnClick = True
        Me.tsmi_F_03.Name = "tsmi_F_03"
        Me.tsmi_F_03.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_03.Text = "Brunnen"
        '
        'tsmi_F_04
        '
        Me.tsmi_F_04.CheckOnClick = True
        Me.tsmi_F_04.Name = "tsmi_F_04"
        Me.tsmi_F_04.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_04.Text = "Plop"
        '
        'tsmi_F_05
        '
        Me.tsmi_F_05.CheckOnClick = True
        Me.tsmi_F_05.Name = "tsmi_F_05"
        Me.tsmi_F_05.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_05.Text = "Messer"
        '
        'tsmi_F_06
        '
        Me.tsmi_F_06.CheckOnClick = True
        Me.tsmi_F_06.Name = "tsmi_F_06"
        Me.tsmi_F_06.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_06.Text = "Gewehr"
        '
        'tsmi_F_07
        '
        Me.tsmi_F_07.CheckOnClick = True
        Me.tsmi_F_07.Name = "tsmi_F_07"
        Me.tsmi_F_07.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_07.Text = "Pub"
        '
        'tsmi_F_08
        '
        Me.tsmi_F_08.CheckOnClick = True
        Me.tsmi_F_08.Name = "tsmi_F_08"
        Me.tsmi_F_08.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_08.Text = "Wuuusch"
        '
        'tsmi_F_09
        '
        Me.tsmi_F_09.CheckOnClick = True
        Me.tsmi_F_09.Name = "tsmi_F_09"
        Me.tsmi_F_09.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_09.Text = "Sup"
        '
        'tsmi_F_10
        '
        Me.tsmi_F_10.CheckOnClick = True
        Me.tsmi_F_10.Name = "tsmi_F_10"
        Me.tsmi_F_10.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_F_10.Text = "KlickKlack"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(124, 6)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_I
        '
        Me.tssb_I.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_I.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsmi_I_00, Me.ToolStripSeparator7, Me.tsmi_I_01, Me.tsmi_I_02, Me.tsmi_I_03, Me.tsmi_I_04, Me.tsmi_I_05, Me.tsmi_I_06, Me.tsmi_I_07, Me.tsmi_I_08, Me.tsmi_I_09, Me.tsmi_I_10, Me.ToolStripSeparator10})
        Me.tssb_I.Image = My.Resources.Resources.music_16
        Me.tssb_I.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_I.Name = "tssb_I"
        Me.tssb_I.Size = New System.Drawing.Size(64, 24)
        Me.tssb_I.Text = "Info"
        Me.tssb_I.ToolTipText = "Ton bei einer Meldung Typ=Info."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_I_00
        '
        Me.tsmi_I_00.CheckOnClick = True
        Me.tsmi_I_00.Name = "tsmi_I_00"
        Me.tsmi_I_00.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_00.Text = "Kein Ton"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(124, 6)
        '
        'tsmi_I_01
        '
        Me.tsmi_I_01.CheckOnClick = True
        Me.tsmi_I_01.Name = "tsmi_I_01"
        Me.tsmi_I_01.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_01.Text = "Suup"
        '
        'tsmi_I_02
        '
        Me.tsmi_I_02.CheckOnClick = True
        Me.tsmi_I_02.Name = "tsmi_I_02"
        Me.tsmi_I_02.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_02.Text = "Tür"
        '
        'tsmi_I_03
        '
        Me.tsmi_I_03.CheckOnClick = True
        Me.tsmi_I_03.Name = "tsmi_I_03"
        Me.tsmi_I_03.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_03.Text = "Brunnen"
        '
        'tsmi_I_04
        '
        Me.tsmi_I_04.CheckOnClick = True
        Me.tsmi_I_04.Name = "tsmi_I_04"
        Me.tsmi_I_04.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_04.Text = "Plop"
        '
        'tsmi_I_05
        '
        Me.tsmi_I_05.CheckOnClick = True
        Me.tsmi_I_05.Name = "tsmi_I_05"
        Me.tsmi_I_05.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_05.Text = "Messer"
        '
        'tsmi_I_06
        '
        Me.tsmi_I_06.CheckOnClick = True
        Me.tsmi_I_06.Name = "tsmi_I_06"
        Me.tsmi_I_06.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_06.Text = "Gewehr"
        '
        'tsmi_I_07
        '
        Me.tsmi_I_07.CheckOnClick = True
        Me.tsmi_I_07.Name = "tsmi_I_07"
        Me.tsmi_I_07.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_07.Text = "Pub"
        '
        'tsmi_I_08
        '
        Me.tsmi_I_08.CheckOnClick = True
        Me.tsmi_I_08.Name = "tsmi_I_08"
        Me.tsmi_I_08.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_08.Text = "Wuuusch"
        '
        'tsmi_I_09
        '
        Me.tsmi_I_09.CheckOnClick = True
        Me.tsmi_I_09.Name = "tsmi_I_09"
        Me.tsmi_I_09.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_09.Text = "Sup"
        '
        'tsmi_I_10
        '
        Me.tsmi_I_10.CheckOnClick = True
        Me.tsmi_I_10.Name = "tsmi_I_10"
        Me.tsmi_I_10.Size = New System.Drawing.Size(127, 22)
        Me.tsmi_I_10.Text = "KlickKlack"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(124, 6)
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_FONT
        '
        Me.tssb_FONT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_FONT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.tsmi_08, Me.tsmi_09, Me.tsmi_10, Me.tsmi_11, Me.tsmi_12, Me.ToolStripSeparator1, Me.tsm_FETT, Me.ToolStripSeparator3, Me.tsm_ANIMIERT, Me.ToolStripSeparator5})
        Me.tssb_FONT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_FONT.Name = "tssb_FONT"
        Me.tssb_FONT.Size = New System.Drawing.Size(47, 24)
        Me.tssb_FONT.Text = "Font"
        Me.tssb_FONT.ToolTipText = "Schriftgrösse"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'tsmi_08
        '
        Me.tsmi_08.CheckOnClick = True
        Me.tsmi_08.Name = "tsmi_08"
        Me.tsmi_08.Size = New System.Drawing.Size(174, 22)
        Me.tsmi_08.Text = "8 Cpi"
        '
        'tsmi_09
        '
        Me.tsmi_09.CheckOnClick = True
        Me.tsmi_09.Name = "tsmi_09"
        Me.tsmi_09.Size = New System.Drawing.Size(174, 22)
        Me.tsmi_09.Text = "9 Cpi"
        '
        'tsmi_10
        '
        Me.tsmi_10.CheckOnClick = True
        Me.tsmi_10.Name = "tsmi_10"
        Me.tsmi_10.Size = New System.Drawing.Size(174, 22)
        Me.tsmi_10.Text = "10 Cpi"
        '
        'tsmi_11
        '
        Me.tsmi_11.CheckOnClick = True
        Me.tsmi_11.Name = "tsmi_11"
        Me.tsmi_11.Size = New System.Drawing.Size(174, 22)
        Me.tsmi_11.Text = "11 Cpi"
        '
        'tsmi_12
        '
        Me.tsmi_12.CheckOnClick = True
        Me.tsmi_12.Name = "tsmi_12"
        Me.tsmi_12.Size = New System.Drawing.Size(174, 22)
        Me.tsmi_12.Text = "12 Cpi"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_FETT
        '
        Me.tsm_FETT.CheckOnClick = True
        Me.tsm_FETT.Name = "tsm_FETT"
        Me.tsm_FETT.Size = New System.Drawing.Size(174, 22)
        Me.tsm_FETT.Text = "Starke Schriftstärke"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_ANIMIERT
        '
        Me.tsm_ANIMIERT.CheckOnClick = True
        Me.tsm_ANIMIERT.Image = My.Resources.Resources.exp_16
        Me.tsm_ANIMIERT.Name = "tsm_ANIMIERT"
        Me.tsm_ANIMIERT.Size = New System.Drawing.Size(174, 22)
        Me.tsm_ANIMIERT.Text = "Animiert"
        Me.tsm_ANIMIERT.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(171, 6)
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_OPT
        '
        Me.tssb_OPT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_OPT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsm_MAUTO, Me.tsm_LINKS, Me.tsm_CENTER, Me.ToolStripSeparator4, Me.tsm_NORM, Me.ToolStripSeparator29, Me.tscb_TFARBE, Me.tscb_HFARBE, Me.ToolStripSeparator26})
        Me.tssb_OPT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_OPT.Name = "tssb_OPT"
        Me.tssb_OPT.Size = New System.Drawing.Size(73, 24)
        Me.tssb_OPT.Text = "Optionen"
        Me.tssb_OPT.ToolTipText = "Verschiedene Optionen"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_MAUTO
        '
        Me.tsm_MAUTO.CheckOnClick = True
        Me.tsm_MAUTO.Name = "tsm_MAUTO"
        Me.tsm_MAUTO.Size = New System.Drawing.Size(260, 22)
        Me.tsm_MAUTO.Text = "Mauszeiger-->1.Button"
        Me.tsm_MAUTO.ToolTipText = "Aktiviert: Der Mauszeiger wird automatich auf die 1.Schaltfläche gesetzt."
        '
        'tsm_LINKS
        '
        Me.tsm_LINKS.CheckOnClick = True
        Me.tsm_LINKS.Name = "tsm_LINKS"
        Me.tsm_LINKS.Size = New System.Drawing.Size(260, 22)
        Me.tsm_LINKS.Text = "Texte linksbündig anzeigen"
        Me.tsm_LINKS.ToolTipText = "Aktiviert: Die Meldungstexte werden linksbündig angezeigt, sonst zentriert."
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Image = My.Resources.Resources.play_16
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.Size = New System.Drawing.Size(260, 22)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.CheckOnClick = True
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(260, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(257, 6)
        '
        'tscb_TFARBE
        '
        Me.tscb_TFARBE.Items.AddRange(New Object() {"Blau", "Grün", "Rot", "Schwarz"})
        Me.tscb_TFARBE.Name = "tscb_TFARBE"
        Me.tscb_TFARBE.Size = New System.Drawing.Size(200, 23)
        Me.tscb_TFARBE.Text = "Textfarbe"
        Me.tscb_TFARBE.ToolTipText = "Textfarbe (Vordergrund)"
        '
        'tscb_HFARBE
        '
        Me.tscb_HFARBE.Items.AddRange(New Object() {"Weiß", "Grau", "Gelb", "Blau", "Grün", "Rot"})
        Me.tscb_HFARBE.Name = "tscb_HFARBE"
        Me.tscb_HFARBE.Size = New System.Drawing.Size(200, 23)
        Me.tscb_HFARBE.Text = "Hintergrundfarbe"
        Me.tscb_HFARBE.ToolTipText = "Texthintergrundfarbe"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(257, 6)
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_FV
        '
        Me.tsb_FV.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tsb_FV.CheckOnClick = True
        Me.tsb_FV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_FV.Font = New System.Drawing.Font("Cooper Black", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_FV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FV.Name = "tsb_FV"
        Me.tsb_FV.Size = New System.Drawing.Size(23, 24)
        Me.tsb_FV.Text = "F"
        Me.tsb_FV.ToolTipText = "Fernwartung"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 27)
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 27)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(2)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.SPLITTER_HOR.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.DD_ART)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.CB_GUT)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LB_P1)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LB_P2)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.DD_UST)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LEI)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LB_PASSWORT)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.PASSWORT)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LB_BKR)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LB_Datum)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.F6)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.DATUM)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.F5)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LB_RNR)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.F4)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.RNR)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.F3)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.DD_BKR)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.F2)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.F1)
        Me.SPLITTER_HOR.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(738, 207)
        Me.SPLITTER_HOR.SplitterDistance = 115
        Me.SPLITTER_HOR.SplitterWidth = 3
        Me.SPLITTER_HOR.TabIndex = 261
        Me.SPLITTER_HOR.TabStop = False
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(2)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.ASKMESS_TEXT)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.ASKMESS_EIN)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(738, 115)
        Me.SPLITTER_VER.SplitterDistance = 640
        Me.SPLITTER_VER.SplitterWidth = 3
        Me.SPLITTER_VER.TabIndex = 261
        Me.SPLITTER_VER.TabStop = False
        '
        'ASKMESS_EIN
        '
        Me.ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ASKMESS_EIN.iBSAutoSelect = False
        Me.ASKMESS_EIN.iBSFNr = 0
        Me.ASKMESS_EIN.iBSMerkmal01 = Nothing
        Me.ASKMESS_EIN.iBSMerkmal02 = Nothing
        Me.ASKMESS_EIN.iBSPruefStatus = Nothing
        Me.ASKMESS_EIN.iBSSMOD_ok = False
        Me.ASKMESS_EIN.Location = New System.Drawing.Point(38, 34)
        Me.ASKMESS_EIN.Multiline = True
        Me.ASKMESS_EIN.Name = "ASKMESS_EIN"
        Me.ASKMESS_EIN.Size = New System.Drawing.Size(54, 45)
        Me.ASKMESS_EIN.TabIndex = 10
        Me.ASKMESS_EIN.TabStop = False
        UltraToolTipInfo2.ToolTipText = "Definition eigener Benutzertexte für diese Meldung"
        Appearance20.Image = My.Resources.Resources.about_321
        UltraToolTipInfo2.ToolTipTitleAppearance = Appearance20
        Me.UTOOLTIP.SetUltraToolTip(Me.ASKMESS_EIN, UltraToolTipInfo2)
        '
        'DD_ART
        '
        Me.DD_ART.AutoSize = False
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_ART.DisplayLayout.Appearance = Appearance21
        Me.DD_ART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_ART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.DD_ART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.DD_ART.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_ART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_ART.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_ART.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.DD_ART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_ART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.CardAreaAppearance = Appearance27
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Appearance28.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_ART.DisplayLayout.Override.CellAppearance = Appearance28
        Me.DD_ART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_ART.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance30.TextHAlignAsString = "Left"
        Me.DD_ART.DisplayLayout.Override.HeaderAppearance = Appearance30
        Me.DD_ART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_ART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Me.DD_ART.DisplayLayout.Override.RowAppearance = Appearance31
        Me.DD_ART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_ART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.DD_ART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_ART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_ART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_ART.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_ART.iBSMerkmal01 = Nothing
        Me.DD_ART.iBSMerkmal02 = Nothing
        Me.DD_ART.Location = New System.Drawing.Point(238, 67)
        Me.DD_ART.Margin = New System.Windows.Forms.Padding(2)
        Me.DD_ART.Name = "DD_ART"
        Me.DD_ART.Size = New System.Drawing.Size(218, 20)
        Me.DD_ART.TabIndex = 381
        UltraToolTipInfo3.ToolTipTextFormatted = "Eventuell abweichender Umsatzsteuerschlüssel."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_ART, UltraToolTipInfo3)
        Me.DD_ART.Visible = False
        '
        'CB_GUT
        '
        Me.CB_GUT.iBSMerkmal01 = Nothing
        Me.CB_GUT.iBSMerkmal02 = Nothing
        Me.CB_GUT.Location = New System.Drawing.Point(459, 66)
        Me.CB_GUT.Name = "CB_GUT"
        Me.CB_GUT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GUT.Size = New System.Drawing.Size(77, 20)
        Me.CB_GUT.TabIndex = 380
        Me.CB_GUT.Text = "Gutschrift"
        Me.CB_GUT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GUT, UltraToolTipInfo4)
        Me.CB_GUT.UseVisualStyleBackColor = True
        '
        'LB_P1
        '
        Me.LB_P1.iBSMerkmal01 = Nothing
        Me.LB_P1.iBSMerkmal02 = Nothing
        Me.LB_P1.Location = New System.Drawing.Point(230, 6)
        Me.LB_P1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LB_P1.Name = "LB_P1"
        Me.LB_P1.Size = New System.Drawing.Size(8, 20)
        Me.LB_P1.TabIndex = 379
        Me.LB_P1.Text = "•"
        Me.LB_P1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_P2
        '
        Me.LB_P2.iBSMerkmal01 = Nothing
        Me.LB_P2.iBSMerkmal02 = Nothing
        Me.LB_P2.Location = New System.Drawing.Point(230, 46)
        Me.LB_P2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LB_P2.Name = "LB_P2"
        Me.LB_P2.Size = New System.Drawing.Size(8, 20)
        Me.LB_P2.TabIndex = 378
        Me.LB_P2.Text = "•"
        Me.LB_P2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_UST
        '
        Me.DD_UST.AutoSize = False
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_UST.DisplayLayout.Appearance = Appearance33
        Me.DD_UST.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_UST.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_UST.DisplayLayout.GroupByBox.Appearance = Appearance34
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_UST.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.DD_UST.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance36.BackColor2 = System.Drawing.SystemColors.Control
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_UST.DisplayLayout.GroupByBox.PromptAppearance = Appearance36
        Me.DD_UST.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_UST.DisplayLayout.MaxRowScrollRegions = 1
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_UST.DisplayLayout.Override.ActiveCellAppearance = Appearance37
        Appearance38.BackColor = System.Drawing.SystemColors.Highlight
        Appearance38.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_UST.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.DD_UST.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_UST.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.DD_UST.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_UST.DisplayLayout.Override.CellAppearance = Appearance40
        Me.DD_UST.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_UST.DisplayLayout.Override.CellPadding = 0
        Appearance41.BackColor = System.Drawing.SystemColors.Control
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_UST.DisplayLayout.Override.GroupByRowAppearance = Appearance41
        Appearance42.TextHAlignAsString = "Left"
        Me.DD_UST.DisplayLayout.Override.HeaderAppearance = Appearance42
        Me.DD_UST.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_UST.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Me.DD_UST.DisplayLayout.Override.RowAppearance = Appearance43
        Me.DD_UST.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_UST.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
        Me.DD_UST.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_UST.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_UST.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_UST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_UST.iBSMerkmal01 = Nothing
        Me.DD_UST.iBSMerkmal02 = Nothing
        Me.DD_UST.Location = New System.Drawing.Point(238, 46)
        Me.DD_UST.Margin = New System.Windows.Forms.Padding(2)
        Me.DD_UST.Name = "DD_UST"
        Me.DD_UST.Size = New System.Drawing.Size(218, 20)
        Me.DD_UST.TabIndex = 13
        UltraToolTipInfo5.ToolTipTextFormatted = "Eventuell abweichender Umsatzsteuerschlüssel."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_UST, UltraToolTipInfo5)
        '
        'LEI
        '
        Me.LEI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LEI.iBSAutoSelect = False
        Me.LEI.iBSFNr = 0
        Me.LEI.iBSMerkmal01 = Nothing
        Me.LEI.iBSMerkmal02 = Nothing
        Me.LEI.iBSPruefStatus = Nothing
        Me.LEI.iBSSMOD_ok = False
        Me.LEI.Location = New System.Drawing.Point(238, 6)
        Me.LEI.Multiline = True
        Me.LEI.Name = "LEI"
        Me.LEI.Size = New System.Drawing.Size(218, 20)
        Me.LEI.TabIndex = 377
        Me.LEI.TabStop = False
        UltraToolTipInfo6.ToolTipTextFormatted = "Der hier eingegebene Text <span style=""text-decoration:underline;"">überschreibt<" & _
            "/span> den Text der 1. Berichtsdatenzeile!"
        Appearance45.Image = My.Resources.Resources.about_321
        UltraToolTipInfo6.ToolTipTitleAppearance = Appearance45
        Me.UTOOLTIP.SetUltraToolTip(Me.LEI, UltraToolTipInfo6)
        '
        'LB_PASSWORT
        '
        Me.LB_PASSWORT.iBSMerkmal01 = Nothing
        Me.LB_PASSWORT.iBSMerkmal02 = Nothing
        Me.LB_PASSWORT.Location = New System.Drawing.Point(10, 66)
        Me.LB_PASSWORT.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LB_PASSWORT.Name = "LB_PASSWORT"
        Me.LB_PASSWORT.Size = New System.Drawing.Size(128, 20)
        Me.LB_PASSWORT.TabIndex = 376
        Me.LB_PASSWORT.Text = "Passwort • Art"
        Me.LB_PASSWORT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_PASSWORT.Visible = False
        '
        'PASSWORT
        '
        Me.PASSWORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PASSWORT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PASSWORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PASSWORT.iBSAutoSelect = False
        Me.PASSWORT.iBSFNr = 0
        Me.PASSWORT.iBSMerkmal01 = Nothing
        Me.PASSWORT.iBSMerkmal02 = Nothing
        Me.PASSWORT.iBSPruefStatus = Nothing
        Me.PASSWORT.iBSSMOD_ok = False
        Me.PASSWORT.Location = New System.Drawing.Point(136, 66)
        Me.PASSWORT.MaxLength = 10
        Me.PASSWORT.Name = "PASSWORT"
        Me.PASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PASSWORT.Size = New System.Drawing.Size(94, 21)
        Me.PASSWORT.TabIndex = 20
        Me.PASSWORT.Visible = False
        Me.PASSWORT.WordWrap = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        Me.UTOOLTIP.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.UTOOLTIP.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        '
        'ASKMESS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ClientSize = New System.Drawing.Size(738, 234)
        Me.ControlBox = False
        Me.Controls.Add(Me.SPLITTER_HOR)
        Me.Controls.Add(Me.ts_PGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ASKMESS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Achtung"
        CType(Me.DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.PerformLayout()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.PerformLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.ASKMESS_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_UST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LEI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
