<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GLANALYSE
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("MINUS")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PLUS")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLANALYSE))
        Me.udteBis = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteVon = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteBenutzerDatum = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.uchkBenutzerAlle = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ugBenutzer = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugAnalyse = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugOhneEnde = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ucboVerfahren = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugLizenzen = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.uteVERFLIZKuerzel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        CType(Me.udteBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteVon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.udteBenutzerDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkBenutzerAlle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ugAnalyse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.ugOhneEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboVerfahren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.ugLizenzen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVERFLIZKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'udteBis
        '
        Me.udteBis.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Disabled
        Me.udteBis.FormatString = "dd.MM.yyyy"
        Me.udteBis.iBSAutoSelect = True
        Me.udteBis.iBSFNr = 0
        Me.udteBis.iBSMerkmal01 = Nothing
        Me.udteBis.iBSMerkmal02 = Nothing
        Me.udteBis.iBSPruefStatus = Nothing
        Me.udteBis.iBSSMOD_ok = False
        Me.udteBis.Location = New System.Drawing.Point(228, 35)
        Me.udteBis.MaskInput = "dd.mm.yyyy"
        Me.udteBis.Name = "udteBis"
        Me.udteBis.Size = New System.Drawing.Size(89, 21)
        Me.udteBis.TabIndex = 2
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(11, 39)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(69, 13)
        Me.IBSLabel1.TabIndex = 11
        Me.IBSLabel1.Text = "Zeitraum von"
        '
        'udteVon
        '
        Me.udteVon.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Disabled
        Me.udteVon.FormatString = "dd.MM.yyyy"
        Me.udteVon.iBSAutoSelect = True
        Me.udteVon.iBSFNr = 0
        Me.udteVon.iBSMerkmal01 = Nothing
        Me.udteVon.iBSMerkmal02 = Nothing
        Me.udteVon.iBSPruefStatus = Nothing
        Me.udteVon.iBSSMOD_ok = False
        Me.udteVon.Location = New System.Drawing.Point(86, 35)
        Me.udteVon.MaskInput = "dd.mm.yyyy"
        Me.udteVon.Name = "udteVon"
        Me.udteVon.Size = New System.Drawing.Size(89, 21)
        Me.udteVon.TabIndex = 1
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(202, 39)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel2.TabIndex = 13
        Me.IBSLabel2.Text = "bis"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl3.Controls.Add(Me.udteBenutzerDatum)
        Me.UltraTabPageControl3.Controls.Add(Me.uchkBenutzerAlle)
        Me.UltraTabPageControl3.Controls.Add(Me.ugBenutzer)
        Me.UltraTabPageControl3.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl3.Controls.Add(Me.ucboVerfahren)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl3.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(969, 535)
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(636, 12)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel4.TabIndex = 19
        Me.IBSLabel4.Text = "Datum"
        '
        'udteBenutzerDatum
        '
        Me.udteBenutzerDatum.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.Disabled
        Appearance1.Image = My.Resources.Resources.back_16
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton1.Appearance = Appearance1
        EditorButton1.Key = "MINUS"
        Me.udteBenutzerDatum.ButtonsLeft.Add(EditorButton1)
        Appearance2.Image = My.Resources.Resources.forwd_16
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton2.Appearance = Appearance2
        EditorButton2.Key = "PLUS"
        Me.udteBenutzerDatum.ButtonsRight.Add(EditorButton2)
        Me.udteBenutzerDatum.FormatString = "dd.MM.yyyy"
        Me.udteBenutzerDatum.iBSAutoSelect = True
        Me.udteBenutzerDatum.iBSFNr = 0
        Me.udteBenutzerDatum.iBSMerkmal01 = Nothing
        Me.udteBenutzerDatum.iBSMerkmal02 = Nothing
        Me.udteBenutzerDatum.iBSPruefStatus = Nothing
        Me.udteBenutzerDatum.iBSSMOD_ok = False
        Me.udteBenutzerDatum.Location = New System.Drawing.Point(689, 8)
        Me.udteBenutzerDatum.MaskInput = "dd.mm.yyyy"
        Me.udteBenutzerDatum.Name = "udteBenutzerDatum"
        Me.udteBenutzerDatum.Size = New System.Drawing.Size(137, 21)
        Me.udteBenutzerDatum.TabIndex = 18
        '
        'uchkBenutzerAlle
        '
        Me.uchkBenutzerAlle.iBSMerkmal01 = Nothing
        Me.uchkBenutzerAlle.iBSMerkmal02 = Nothing
        Me.uchkBenutzerAlle.Location = New System.Drawing.Point(360, 9)
        Me.uchkBenutzerAlle.Name = "uchkBenutzerAlle"
        Me.uchkBenutzerAlle.Size = New System.Drawing.Size(181, 20)
        Me.uchkBenutzerAlle.TabIndex = 17
        Me.uchkBenutzerAlle.Text = "mit abgemeldeten Benutzern"
        '
        'ugBenutzer
        '
        Me.ugBenutzer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugBenutzer.DisplayLayout.Override.CellPadding = 0
        Me.ugBenutzer.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugBenutzer.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugBenutzer.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugBenutzer.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugBenutzer.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugBenutzer.iBSHilfe_Einsprung = Nothing
        Me.ugBenutzer.iBSLayoutVerwalten = True
        Me.ugBenutzer.iBSMerkmal01 = Nothing
        Me.ugBenutzer.iBSMerkmal02 = Nothing
        Me.ugBenutzer.Location = New System.Drawing.Point(14, 62)
        Me.ugBenutzer.Name = "ugBenutzer"
        Me.ugBenutzer.Size = New System.Drawing.Size(946, 441)
        Me.ugBenutzer.TabIndex = 16
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.ugAnalyse)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(969, 535)
        '
        'ugAnalyse
        '
        Me.ugAnalyse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnalyse.DisplayLayout.Override.CellPadding = 0
        Me.ugAnalyse.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugAnalyse.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugAnalyse.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnalyse.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnalyse.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugAnalyse.iBSHilfe_Einsprung = Nothing
        Me.ugAnalyse.iBSLayoutVerwalten = True
        Me.ugAnalyse.iBSMerkmal01 = Nothing
        Me.ugAnalyse.iBSMerkmal02 = Nothing
        Me.ugAnalyse.Location = New System.Drawing.Point(14, 62)
        Me.ugAnalyse.Name = "ugAnalyse"
        Me.ugAnalyse.Size = New System.Drawing.Size(946, 441)
        Me.ugAnalyse.TabIndex = 5
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.ugOhneEnde)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(969, 535)
        '
        'ugOhneEnde
        '
        Me.ugOhneEnde.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugOhneEnde.DisplayLayout.Override.CellPadding = 0
        Me.ugOhneEnde.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugOhneEnde.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugOhneEnde.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugOhneEnde.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugOhneEnde.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugOhneEnde.iBSHilfe_Einsprung = Nothing
        Me.ugOhneEnde.iBSLayoutVerwalten = True
        Me.ugOhneEnde.iBSMerkmal01 = Nothing
        Me.ugOhneEnde.iBSMerkmal02 = Nothing
        Me.ugOhneEnde.Location = New System.Drawing.Point(14, 62)
        Me.ugOhneEnde.Name = "ugOhneEnde"
        Me.ugOhneEnde.Size = New System.Drawing.Size(946, 441)
        Me.ugOhneEnde.TabIndex = 17
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Enabled = False
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(969, 535)
        '
        'ucboVerfahren
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ucboVerfahren.DisplayLayout.Appearance = Appearance3
        Me.ucboVerfahren.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ucboVerfahren.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboVerfahren.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboVerfahren.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.ucboVerfahren.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboVerfahren.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.ucboVerfahren.DisplayLayout.MaxColScrollRegions = 1
        Me.ucboVerfahren.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucboVerfahren.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ucboVerfahren.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.ucboVerfahren.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ucboVerfahren.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.ucboVerfahren.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ucboVerfahren.DisplayLayout.Override.CellAppearance = Appearance10
        Me.ucboVerfahren.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ucboVerfahren.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboVerfahren.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Me.ucboVerfahren.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ucboVerfahren.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.ucboVerfahren.DisplayLayout.Override.RowAppearance = Appearance12
        Me.ucboVerfahren.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ucboVerfahren.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.ucboVerfahren.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ucboVerfahren.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ucboVerfahren.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ucboVerfahren.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboVerfahren.iBSMerkmal01 = Nothing
        Me.ucboVerfahren.iBSMerkmal02 = Nothing
        Me.ucboVerfahren.Location = New System.Drawing.Point(86, 7)
        Me.ucboVerfahren.Name = "ucboVerfahren"
        Me.ucboVerfahren.Size = New System.Drawing.Size(231, 22)
        Me.ucboVerfahren.TabIndex = 0
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(11, 12)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel3.TabIndex = 15
        Me.IBSLabel3.Text = "Verfahren"
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.ugLizenzen)
        Me.UltraTabPageControl6.Controls.Add(Me.uteVERFLIZKuerzel)
        Me.UltraTabPageControl6.Controls.Add(Me.Label2)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(969, 535)
        '
        'ugLizenzen
        '
        Me.ugLizenzen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugLizenzen.DisplayLayout.Override.CellPadding = 0
        Me.ugLizenzen.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugLizenzen.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugLizenzen.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugLizenzen.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugLizenzen.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugLizenzen.iBSHilfe_Einsprung = Nothing
        Me.ugLizenzen.iBSMerkmal01 = Nothing
        Me.ugLizenzen.iBSMerkmal02 = Nothing
        Me.ugLizenzen.Location = New System.Drawing.Point(11, 57)
        Me.ugLizenzen.Name = "ugLizenzen"
        Me.ugLizenzen.Size = New System.Drawing.Size(949, 446)
        Me.ugLizenzen.TabIndex = 148
        '
        'uteVERFLIZKuerzel
        '
        Me.uteVERFLIZKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteVERFLIZKuerzel.Location = New System.Drawing.Point(175, 20)
        Me.uteVERFLIZKuerzel.MaxLength = 35
        Me.uteVERFLIZKuerzel.Name = "uteVERFLIZKuerzel"
        Me.uteVERFLIZKuerzel.ReadOnly = True
        Me.uteVERFLIZKuerzel.Size = New System.Drawing.Size(207, 21)
        Me.uteVERFLIZKuerzel.TabIndex = 147
        Me.uteVERFLIZKuerzel.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 13)
        Me.Label2.TabIndex = 146
        Me.Label2.Text = "Kürzel für Verfahrenlizenzen"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(805, 509)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 4
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(886, 509)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(968, 627)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(973, 24)
        Me.mnuPGM.TabIndex = 140
        Me.mnuPGM.Text = "mnuPGM"
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
        Me.tsmiFZ.Text = "?"
        '
        'tsmiFZHilfe
        '
        Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
        Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(973, 25)
        Me.toolstripPGM.TabIndex = 141
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "Neues Symbol"
        Me.tsbNeu.ToolTipText = "Neues Archivierung"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
        Me.tsbSpeichern.Image = My.Resources.Resources.save_16
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "Speichern"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = My.Resources.Resources.close_16
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Enabled = False
        Me.tsbSuchen.Image = My.Resources.Resources.srch_16
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = My.Resources.Resources.camera
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl5)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl6)
        Me.utcPGM.Location = New System.Drawing.Point(0, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde, Me.udteBis, Me.ucboVerfahren, Me.IBSLabel3, Me.IBSLabel1, Me.btnOK, Me.udteVon, Me.IBSLabel2})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(973, 561)
        Me.utcPGM.TabIndex = 0
        UltraTab1.ExcludedSharedControls.AddRange(New System.Windows.Forms.Control() {Me.udteBis, Me.IBSLabel1, Me.udteVon, Me.IBSLabel2})
        UltraTab1.Key = "BENUTZER"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "angemeldete Benutzer"
        UltraTab2.Key = "ANALYSE"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Analyse"
        UltraTab3.Key = "OHNEENDE"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        UltraTab3.Text = "Sitzungen ohne Ende"
        UltraTab4.FixedWidth = 30
        UltraTab4.Key = "LEER1"
        UltraTab4.TabPage = Me.UltraTabPageControl5
        UltraTab5.ExcludedSharedControls.AddRange(New System.Windows.Forms.Control() {Me.udteBis, Me.ucboVerfahren, Me.IBSLabel3, Me.IBSLabel1, Me.udteVon, Me.IBSLabel2})
        UltraTab5.Key = "LIZENZ"
        UltraTab5.TabPage = Me.UltraTabPageControl6
        UltraTab5.Text = "Lizenzen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.udteBis)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.ucboVerfahren)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.IBSLabel3)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnOK)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.udteVon)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.IBSLabel2)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(969, 535)
        '
        'GLANALYSE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(973, 642)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GLANALYSE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Anwender-Analyse"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        CType(Me.udteBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteVon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.udteBenutzerDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkBenutzerAlle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.ugAnalyse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.ugOhneEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboVerfahren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.ugLizenzen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVERFLIZKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tsbNeu As ToolStripButton
    Friend WithEvents tsbSpeichern As ToolStripButton
    Friend WithEvents tsbEnde As ToolStripButton
    Friend WithEvents tsbSuchen As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnEnde As Button
    Friend WithEvents tsbLoeschen As ToolStripButton
    Friend WithEvents tsmiFZ As ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As ToolStripMenuItem
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ucboVerfahren As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteBis As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteVon As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ugAnalyse As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugBenutzer As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uchkBenutzerAlle As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteBenutzerDatum As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugOhneEnde As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uteVERFLIZKuerzel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As Label
    Friend WithEvents ugLizenzen As CYLARIA.ENTW.iBS.iBSuGrid
End Class
