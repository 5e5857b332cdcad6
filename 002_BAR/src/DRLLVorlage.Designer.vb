<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRLLVorlage
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRLLVorlage))
        Me.statusPGM = New System.Windows.Forms.StatusStrip()
        Me.tsslAnzeige = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.ugLL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.uteKOMMENTAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnKOMMENTAR = New System.Windows.Forms.Button()
        Me.uosAusgabeFormat = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblAusgabeFormat = New System.Windows.Forms.Label()
        Me.uteLLPfad = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblLLPfad = New System.Windows.Forms.Label()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uchkMitDruVerw = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uosZusatzAuswahl = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblZusatzAuswahl = New System.Windows.Forms.Label()
        Me.panVorlage = New System.Windows.Forms.Panel()
        Me.panKommentar = New System.Windows.Forms.Panel()
        Me.lblErsterAufkleber = New System.Windows.Forms.Label()
        Me.uneErsterAufkleber = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.panZusatzAuswahl = New System.Windows.Forms.Panel()
        Me.panZusatzDatum = New System.Windows.Forms.Panel()
        Me.udteZusatzDatum = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblZusatzDatum = New System.Windows.Forms.Label()
        Me.panUnten = New System.Windows.Forms.Panel()
        Me.statusPGM.SuspendLayout()
        CType(Me.ugLL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKOMMENTAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosAusgabeFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteLLPfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMitDruVerw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosZusatzAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panVorlage.SuspendLayout()
        Me.panKommentar.SuspendLayout()
        CType(Me.uneErsterAufkleber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panZusatzAuswahl.SuspendLayout()
        Me.panZusatzDatum.SuspendLayout()
        CType(Me.udteZusatzDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panUnten.SuspendLayout()
        Me.SuspendLayout()
        '
        'statusPGM
        '
        Me.statusPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslAnzeige})
        Me.statusPGM.Location = New System.Drawing.Point(0, 356)
        Me.statusPGM.Name = "statusPGM"
        Me.statusPGM.Size = New System.Drawing.Size(892, 22)
        Me.statusPGM.SizingGrip = False
        Me.statusPGM.TabIndex = 8
        '
        'tsslAnzeige
        '
        Me.tsslAnzeige.AutoSize = False
        Me.tsslAnzeige.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslAnzeige.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslAnzeige.Name = "tsslAnzeige"
        Me.tsslAnzeige.Size = New System.Drawing.Size(300, 17)
        Me.tsslAnzeige.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(724, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "Ausgeben"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(627, 9)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(91, 23)
        Me.btnEnde.TabIndex = 10
        Me.btnEnde.Text = "Abbrechen"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(892, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'ugLL
        '
        Me.ugLL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugLL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.TextVAlignAsString = "Middle"
        Me.ugLL.DisplayLayout.Override.CellAppearance = Appearance1
        Me.ugLL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugLL.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugLL.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugLL.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugLL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugLL.Location = New System.Drawing.Point(11, 5)
        Me.ugLL.Name = "ugLL"
        Me.ugLL.Size = New System.Drawing.Size(802, 117)
        Me.ugLL.TabIndex = 24
        Me.ugLL.TabStop = False
        '
        'uteKOMMENTAR
        '
        Me.uteKOMMENTAR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteKOMMENTAR.iBSAutoSelect = False
        Me.uteKOMMENTAR.iBSFNr = 0
        Me.uteKOMMENTAR.iBSMerkmal01 = Nothing
        Me.uteKOMMENTAR.iBSMerkmal02 = Nothing
        Me.uteKOMMENTAR.iBSPruefStatus = Nothing
        Me.uteKOMMENTAR.iBSSMOD_ok = False
        Me.uteKOMMENTAR.Location = New System.Drawing.Point(11, 5)
        Me.uteKOMMENTAR.Multiline = True
        Me.uteKOMMENTAR.Name = "uteKOMMENTAR"
        Me.uteKOMMENTAR.Size = New System.Drawing.Size(676, 80)
        Me.uteKOMMENTAR.TabIndex = 26
        '
        'btnNeu
        '
        Me.btnNeu.Location = New System.Drawing.Point(11, 9)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(100, 23)
        Me.btnNeu.TabIndex = 27
        Me.btnNeu.Text = "Neue Vorlage"
        Me.btnNeu.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(117, 9)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(100, 23)
        Me.btnCopy.TabIndex = 28
        Me.btnCopy.Text = "Vorlage kopieren"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnKOMMENTAR
        '
        Me.btnKOMMENTAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKOMMENTAR.Location = New System.Drawing.Point(693, 6)
        Me.btnKOMMENTAR.Name = "btnKOMMENTAR"
        Me.btnKOMMENTAR.Size = New System.Drawing.Size(186, 23)
        Me.btnKOMMENTAR.TabIndex = 29
        Me.btnKOMMENTAR.Text = "Kommentar in Vorlage schreiben"
        Me.btnKOMMENTAR.UseVisualStyleBackColor = True
        '
        'uosAusgabeFormat
        '
        Me.uosAusgabeFormat.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = ""
        ValueListItem1.DisplayText = "Vorschau"
        ValueListItem2.DataValue = "PDF"
        ValueListItem2.DisplayText = "PDF"
        ValueListItem3.DataValue = "XPS"
        ValueListItem3.DisplayText = "XPS"
        ValueListItem4.DataValue = "XLS"
        ValueListItem4.DisplayText = "Excel"
        Me.uosAusgabeFormat.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.uosAusgabeFormat.ItemSpacingVertical = 10
        Me.uosAusgabeFormat.Location = New System.Drawing.Point(82, 9)
        Me.uosAusgabeFormat.Name = "uosAusgabeFormat"
        Me.uosAusgabeFormat.Size = New System.Drawing.Size(210, 23)
        Me.uosAusgabeFormat.TabIndex = 30
        '
        'lblAusgabeFormat
        '
        Me.lblAusgabeFormat.AutoSize = True
        Me.lblAusgabeFormat.Location = New System.Drawing.Point(8, 14)
        Me.lblAusgabeFormat.Name = "lblAusgabeFormat"
        Me.lblAusgabeFormat.Size = New System.Drawing.Size(86, 17)
        Me.lblAusgabeFormat.TabIndex = 31
        Me.lblAusgabeFormat.Text = "Ausgabe als"
        '
        'uteLLPfad
        '
        Me.uteLLPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteLLPfad.iBSAutoSelect = False
        Me.uteLLPfad.iBSFNr = 0
        Me.uteLLPfad.iBSMerkmal01 = Nothing
        Me.uteLLPfad.iBSMerkmal02 = Nothing
        Me.uteLLPfad.iBSPruefStatus = Nothing
        Me.uteLLPfad.iBSSMOD_ok = False
        Me.uteLLPfad.Location = New System.Drawing.Point(82, 5)
        Me.uteLLPfad.Name = "uteLLPfad"
        Me.uteLLPfad.ReadOnly = True
        Me.uteLLPfad.Size = New System.Drawing.Size(731, 24)
        Me.uteLLPfad.TabIndex = 32
        Me.uteLLPfad.TabStop = False
        '
        'lblLLPfad
        '
        Me.lblLLPfad.AutoSize = True
        Me.lblLLPfad.Location = New System.Drawing.Point(11, 9)
        Me.lblLLPfad.Name = "lblLLPfad"
        Me.lblLLPfad.Size = New System.Drawing.Size(57, 17)
        Me.lblLLPfad.TabIndex = 33
        Me.lblLLPfad.Text = "Vorlage"
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Location = New System.Drawing.Point(475, 14)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(122, 17)
        Me.lblAnzahl.TabIndex = 34
        Me.lblAnzahl.Text = "Anzahl Ausdrucke"
        '
        'uneAnzahl
        '
        Me.uneAnzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.TextHAlignAsString = "Left"
        Me.uneAnzahl.Appearance = Appearance4
        Me.uneAnzahl.FormatString = "0"
        Me.uneAnzahl.Location = New System.Drawing.Point(574, 11)
        Me.uneAnzahl.MaskInput = "n"
        Me.uneAnzahl.MaxValue = 9
        Me.uneAnzahl.MinValue = 1
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.Size = New System.Drawing.Size(47, 24)
        Me.uneAnzahl.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneAnzahl.TabIndex = 35
        Me.uneAnzahl.Value = 1
        '
        'uchkMitDruVerw
        '
        Me.uchkMitDruVerw.Location = New System.Drawing.Point(298, 11)
        Me.uchkMitDruVerw.Name = "uchkMitDruVerw"
        Me.uchkMitDruVerw.Size = New System.Drawing.Size(171, 20)
        Me.uchkMitDruVerw.TabIndex = 36
        Me.uchkMitDruVerw.Text = "In Druckverwaltung abstellen"
        '
        'uosZusatzAuswahl
        '
        Me.uosZusatzAuswahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uosZusatzAuswahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosZusatzAuswahl.ItemSpacingVertical = 10
        Me.uosZusatzAuswahl.Location = New System.Drawing.Point(82, 6)
        Me.uosZusatzAuswahl.Name = "uosZusatzAuswahl"
        Me.uosZusatzAuswahl.Size = New System.Drawing.Size(731, 23)
        Me.uosZusatzAuswahl.TabIndex = 37
        '
        'lblZusatzAuswahl
        '
        Me.lblZusatzAuswahl.AutoSize = True
        Me.lblZusatzAuswahl.Location = New System.Drawing.Point(8, 11)
        Me.lblZusatzAuswahl.Name = "lblZusatzAuswahl"
        Me.lblZusatzAuswahl.Size = New System.Drawing.Size(70, 17)
        Me.lblZusatzAuswahl.TabIndex = 38
        Me.lblZusatzAuswahl.Text = "Optionen:"
        '
        'panVorlage
        '
        Me.panVorlage.Controls.Add(Me.lblLLPfad)
        Me.panVorlage.Controls.Add(Me.uteLLPfad)
        Me.panVorlage.Controls.Add(Me.ugLL)
        Me.panVorlage.Location = New System.Drawing.Point(1, 26)
        Me.panVorlage.Name = "panVorlage"
        Me.panVorlage.Size = New System.Drawing.Size(823, 128)
        Me.panVorlage.TabIndex = 39
        '
        'panKommentar
        '
        Me.panKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panKommentar.Controls.Add(Me.btnKOMMENTAR)
        Me.panKommentar.Controls.Add(Me.uteKOMMENTAR)
        Me.panKommentar.Location = New System.Drawing.Point(1, 154)
        Me.panKommentar.Name = "panKommentar"
        Me.panKommentar.Size = New System.Drawing.Size(889, 90)
        Me.panKommentar.TabIndex = 40
        '
        'lblErsterAufkleber
        '
        Me.lblErsterAufkleber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErsterAufkleber.AutoSize = True
        Me.lblErsterAufkleber.Location = New System.Drawing.Point(475, 5)
        Me.lblErsterAufkleber.Name = "lblErsterAufkleber"
        Me.lblErsterAufkleber.Size = New System.Drawing.Size(110, 17)
        Me.lblErsterAufkleber.TabIndex = 36
        Me.lblErsterAufkleber.Text = "Erster Aufkleber"
        '
        'uneErsterAufkleber
        '
        Me.uneErsterAufkleber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Left"
        Me.uneErsterAufkleber.Appearance = Appearance5
        Me.uneErsterAufkleber.FormatString = "0"
        Me.uneErsterAufkleber.Location = New System.Drawing.Point(574, 0)
        Me.uneErsterAufkleber.MaskInput = "nn"
        Me.uneErsterAufkleber.MaxValue = 99
        Me.uneErsterAufkleber.MinValue = 1
        Me.uneErsterAufkleber.Name = "uneErsterAufkleber"
        Me.uneErsterAufkleber.Size = New System.Drawing.Size(47, 24)
        Me.uneErsterAufkleber.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneErsterAufkleber.TabIndex = 37
        Me.uneErsterAufkleber.Value = 1
        '
        'panZusatzAuswahl
        '
        Me.panZusatzAuswahl.Controls.Add(Me.uosZusatzAuswahl)
        Me.panZusatzAuswahl.Controls.Add(Me.lblZusatzAuswahl)
        Me.panZusatzAuswahl.Location = New System.Drawing.Point(1, 244)
        Me.panZusatzAuswahl.Name = "panZusatzAuswahl"
        Me.panZusatzAuswahl.Size = New System.Drawing.Size(823, 35)
        Me.panZusatzAuswahl.TabIndex = 41
        '
        'panZusatzDatum
        '
        Me.panZusatzDatum.Controls.Add(Me.udteZusatzDatum)
        Me.panZusatzDatum.Controls.Add(Me.lblZusatzDatum)
        Me.panZusatzDatum.Location = New System.Drawing.Point(1, 279)
        Me.panZusatzDatum.Name = "panZusatzDatum"
        Me.panZusatzDatum.Size = New System.Drawing.Size(823, 35)
        Me.panZusatzDatum.TabIndex = 42
        '
        'udteZusatzDatum
        '
        Me.udteZusatzDatum.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteZusatzDatum.FormatString = "dd.MM.yyyy"
        Me.udteZusatzDatum.Location = New System.Drawing.Point(82, 6)
        Me.udteZusatzDatum.MaskInput = "dd.mm.yyyy"
        Me.udteZusatzDatum.Name = "udteZusatzDatum"
        Me.udteZusatzDatum.Nullable = False
        Me.udteZusatzDatum.Size = New System.Drawing.Size(86, 24)
        Me.udteZusatzDatum.TabIndex = 45
        '
        'lblZusatzDatum
        '
        Me.lblZusatzDatum.AutoSize = True
        Me.lblZusatzDatum.Location = New System.Drawing.Point(8, 10)
        Me.lblZusatzDatum.Name = "lblZusatzDatum"
        Me.lblZusatzDatum.Size = New System.Drawing.Size(53, 17)
        Me.lblZusatzDatum.TabIndex = 44
        Me.lblZusatzDatum.Text = "Datum:"
        '
        'panUnten
        '
        Me.panUnten.Controls.Add(Me.uneErsterAufkleber)
        Me.panUnten.Controls.Add(Me.lblErsterAufkleber)
        Me.panUnten.Controls.Add(Me.btnOK)
        Me.panUnten.Controls.Add(Me.uosAusgabeFormat)
        Me.panUnten.Controls.Add(Me.btnEnde)
        Me.panUnten.Controls.Add(Me.lblAusgabeFormat)
        Me.panUnten.Controls.Add(Me.lblAnzahl)
        Me.panUnten.Controls.Add(Me.uchkMitDruVerw)
        Me.panUnten.Controls.Add(Me.uneAnzahl)
        Me.panUnten.Controls.Add(Me.btnCopy)
        Me.panUnten.Controls.Add(Me.btnNeu)
        Me.panUnten.Location = New System.Drawing.Point(1, 314)
        Me.panUnten.Name = "panUnten"
        Me.panUnten.Size = New System.Drawing.Size(823, 40)
        Me.panUnten.TabIndex = 43
        '
        'DRLLVorlage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(892, 378)
        Me.Controls.Add(Me.panUnten)
        Me.Controls.Add(Me.panZusatzDatum)
        Me.Controls.Add(Me.panZusatzAuswahl)
        Me.Controls.Add(Me.panKommentar)
        Me.Controls.Add(Me.panVorlage)
        Me.Controls.Add(Me.statusPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "DRLLVorlage"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "List & Label-Vorlage auswählen"
        Me.statusPGM.ResumeLayout(False)
        Me.statusPGM.PerformLayout()
        CType(Me.ugLL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKOMMENTAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosAusgabeFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteLLPfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMitDruVerw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosZusatzAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panVorlage.ResumeLayout(False)
        Me.panVorlage.PerformLayout()
        Me.panKommentar.ResumeLayout(False)
        Me.panKommentar.PerformLayout()
        CType(Me.uneErsterAufkleber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panZusatzAuswahl.ResumeLayout(False)
        Me.panZusatzAuswahl.PerformLayout()
        Me.panZusatzDatum.ResumeLayout(False)
        Me.panZusatzDatum.PerformLayout()
        CType(Me.udteZusatzDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panUnten.ResumeLayout(False)
        Me.panUnten.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents statusPGM As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslAnzeige As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents ugLL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents uteKOMMENTAR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnKOMMENTAR As System.Windows.Forms.Button
    Friend WithEvents uosAusgabeFormat As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblAusgabeFormat As System.Windows.Forms.Label
    Friend WithEvents uteLLPfad As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents lblLLPfad As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uchkMitDruVerw As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uosZusatzAuswahl As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblZusatzAuswahl As System.Windows.Forms.Label
    Friend WithEvents panVorlage As System.Windows.Forms.Panel
    Friend WithEvents panKommentar As System.Windows.Forms.Panel
    Friend WithEvents panZusatzAuswahl As System.Windows.Forms.Panel
    Friend WithEvents panZusatzDatum As System.Windows.Forms.Panel
    Friend WithEvents udteZusatzDatum As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblZusatzDatum As System.Windows.Forms.Label
    Friend WithEvents panUnten As System.Windows.Forms.Panel
    Friend WithEvents lblErsterAufkleber As System.Windows.Forms.Label
    Friend WithEvents uneErsterAufkleber As Infragistics.Win.UltraWinEditors.UltraNumericEditor
End Class
