<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRA00002
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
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
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("MINUS5")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PLUS5")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("MINUS")
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PLUS")
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("MAX")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRA00002))
        Me.SplitPGM = New System.Windows.Forms.SplitContainer()
        Me.lblEinstellungen = New Infragistics.Win.Misc.UltraLabel()
        Me.grpSuchen = New System.Windows.Forms.GroupBox()
        Me.btnSuchenAbNaechster = New System.Windows.Forms.Button()
        Me.btnSuchenAktuell = New System.Windows.Forms.Button()
        Me.txtSuchen = New System.Windows.Forms.TextBox()
        Me.grpDarstellung = New System.Windows.Forms.GroupBox()
        Me.chkRahmen = New System.Windows.Forms.CheckBox()
        Me.cbPUR = New System.Windows.Forms.CheckBox()
        Me.chkLinien = New System.Windows.Forms.CheckBox()
        Me.grpZoom = New System.Windows.Forms.GroupBox()
        Me.ucboZoom = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.uneSEITE = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.btnDrucken = New System.Windows.Forms.Button()
        Me.btnPageSetup = New System.Windows.Forms.Button()
        Me.psdSPNR = New System.Windows.Forms.PageSetupDialog()
        Me.pdSPNR = New System.Windows.Forms.PrintDialog()
        Me.tipDrucken = New System.Windows.Forms.ToolTip(Me.components)
        Me.ppcSPNR = New Infragistics.Win.Printing.UltraPrintPreviewControl()
        Me.SplitPGM.Panel1.SuspendLayout()
        Me.SplitPGM.Panel2.SuspendLayout()
        Me.SplitPGM.SuspendLayout()
        Me.grpSuchen.SuspendLayout()
        Me.grpDarstellung.SuspendLayout()
        Me.grpZoom.SuspendLayout()
        CType(Me.ucboZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSEITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ppcSPNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitPGM
        '
        Me.SplitPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitPGM.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitPGM.Location = New System.Drawing.Point(0, 0)
        Me.SplitPGM.Name = "SplitPGM"
        '
        'SplitPGM.Panel1
        '
        Me.SplitPGM.Panel1.Controls.Add(Me.ppcSPNR)
        Me.SplitPGM.Panel1MinSize = 700
        '
        'SplitPGM.Panel2
        '
        Me.SplitPGM.Panel2.Controls.Add(Me.lblEinstellungen)
        Me.SplitPGM.Panel2.Controls.Add(Me.grpSuchen)
        Me.SplitPGM.Panel2.Controls.Add(Me.grpDarstellung)
        Me.SplitPGM.Panel2.Controls.Add(Me.grpZoom)
        Me.SplitPGM.Panel2.Controls.Add(Me.btnEnde)
        Me.SplitPGM.Panel2.Controls.Add(Me.uneSEITE)
        Me.SplitPGM.Panel2.Controls.Add(Me.btnDrucken)
        Me.SplitPGM.Panel2.Controls.Add(Me.btnPageSetup)
        Me.SplitPGM.Size = New System.Drawing.Size(897, 722)
        Me.SplitPGM.SplitterDistance = 700
        Me.SplitPGM.TabIndex = 7
        '
        'lblEinstellungen
        '
        Me.lblEinstellungen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblEinstellungen.Appearance = Appearance1
        Me.lblEinstellungen.Location = New System.Drawing.Point(20, 585)
        Me.lblEinstellungen.Name = "lblEinstellungen"
        Me.lblEinstellungen.Size = New System.Drawing.Size(161, 74)
        Me.lblEinstellungen.TabIndex = 7
        '
        'grpSuchen
        '
        Me.grpSuchen.Controls.Add(Me.btnSuchenAbNaechster)
        Me.grpSuchen.Controls.Add(Me.btnSuchenAktuell)
        Me.grpSuchen.Controls.Add(Me.txtSuchen)
        Me.grpSuchen.Location = New System.Drawing.Point(20, 370)
        Me.grpSuchen.Name = "grpSuchen"
        Me.grpSuchen.Size = New System.Drawing.Size(161, 134)
        Me.grpSuchen.TabIndex = 5
        Me.grpSuchen.TabStop = False
        Me.grpSuchen.Text = "Suchen"
        '
        'btnSuchenAbNaechster
        '
        Me.btnSuchenAbNaechster.Location = New System.Drawing.Point(6, 89)
        Me.btnSuchenAbNaechster.Name = "btnSuchenAbNaechster"
        Me.btnSuchenAbNaechster.Size = New System.Drawing.Size(149, 23)
        Me.btnSuchenAbNaechster.TabIndex = 2
        Me.btnSuchenAbNaechster.Text = "ab nächster Seite"
        Me.tipDrucken.SetToolTip(Me.btnSuchenAbNaechster, "sucht ab der nächsten Seite")
        Me.btnSuchenAbNaechster.UseVisualStyleBackColor = True
        '
        'btnSuchenAktuell
        '
        Me.btnSuchenAktuell.Location = New System.Drawing.Point(6, 60)
        Me.btnSuchenAktuell.Name = "btnSuchenAktuell"
        Me.btnSuchenAktuell.Size = New System.Drawing.Size(149, 23)
        Me.btnSuchenAktuell.TabIndex = 1
        Me.btnSuchenAktuell.Text = "auf aktueller Seite"
        Me.tipDrucken.SetToolTip(Me.btnSuchenAktuell, "sucht auf der aktuellen Seite" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "und markiert alle Fundstellen")
        Me.btnSuchenAktuell.UseVisualStyleBackColor = True
        '
        'txtSuchen
        '
        Me.txtSuchen.Location = New System.Drawing.Point(6, 19)
        Me.txtSuchen.Name = "txtSuchen"
        Me.txtSuchen.Size = New System.Drawing.Size(149, 20)
        Me.txtSuchen.TabIndex = 0
        '
        'grpDarstellung
        '
        Me.grpDarstellung.Controls.Add(Me.chkRahmen)
        Me.grpDarstellung.Controls.Add(Me.cbPUR)
        Me.grpDarstellung.Controls.Add(Me.chkLinien)
        Me.grpDarstellung.Location = New System.Drawing.Point(20, 52)
        Me.grpDarstellung.Name = "grpDarstellung"
        Me.grpDarstellung.Size = New System.Drawing.Size(161, 126)
        Me.grpDarstellung.TabIndex = 1
        Me.grpDarstellung.TabStop = False
        Me.grpDarstellung.Text = "Darstellung"
        '
        'chkRahmen
        '
        Me.chkRahmen.Checked = True
        Me.chkRahmen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRahmen.Location = New System.Drawing.Point(20, 25)
        Me.chkRahmen.Name = "chkRahmen"
        Me.chkRahmen.Size = New System.Drawing.Size(120, 24)
        Me.chkRahmen.TabIndex = 0
        Me.chkRahmen.Text = "Rahmen zeichnen"
        '
        'cbPUR
        '
        Me.cbPUR.AutoSize = True
        Me.cbPUR.Location = New System.Drawing.Point(20, 85)
        Me.cbPUR.Name = "cbPUR"
        Me.cbPUR.Size = New System.Drawing.Size(130, 30)
        Me.cbPUR.TabIndex = 2
        Me.cbPUR.Text = "keine Fettschrift" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "keine Unterstreichung"
        Me.cbPUR.UseVisualStyleBackColor = True
        '
        'chkLinien
        '
        Me.chkLinien.Checked = True
        Me.chkLinien.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLinien.Location = New System.Drawing.Point(20, 55)
        Me.chkLinien.Name = "chkLinien"
        Me.chkLinien.Size = New System.Drawing.Size(120, 24)
        Me.chkLinien.TabIndex = 1
        Me.chkLinien.Text = "Linien zeichnen"
        '
        'grpZoom
        '
        Me.grpZoom.Controls.Add(Me.ucboZoom)
        Me.grpZoom.Location = New System.Drawing.Point(20, 184)
        Me.grpZoom.Name = "grpZoom"
        Me.grpZoom.Size = New System.Drawing.Size(161, 65)
        Me.grpZoom.TabIndex = 2
        Me.grpZoom.TabStop = False
        Me.grpZoom.Text = "Zoom"
        '
        'ucboZoom
        '
        Me.ucboZoom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.TextHAlignAsString = "Center"
        EditorButton1.Appearance = Appearance3
        EditorButton1.Key = "MINUS5"
        EditorButton1.Text = "-"
        EditorButton1.Width = 15
        Me.ucboZoom.ButtonsLeft.Add(EditorButton1)
        Appearance4.TextHAlignAsString = "Center"
        EditorButton2.Appearance = Appearance4
        EditorButton2.Key = "PLUS5"
        EditorButton2.Text = "+"
        EditorButton2.Width = 15
        Me.ucboZoom.ButtonsRight.Add(EditorButton2)
        Me.ucboZoom.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboZoom.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboZoom.Location = New System.Drawing.Point(20, 26)
        Me.ucboZoom.MaxDropDownItems = 99
        Me.ucboZoom.MaxLength = 3
        Me.ucboZoom.Name = "ucboZoom"
        Me.ucboZoom.Size = New System.Drawing.Size(120, 22)
        Me.ucboZoom.TabIndex = 0
        Me.ucboZoom.Text = "100"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(20, 687)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(161, 23)
        Me.btnEnde.TabIndex = 6
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'uneSEITE
        '
        Appearance2.TextHAlignAsString = "Center"
        Me.uneSEITE.Appearance = Appearance2
        EditorButton3.Key = "MINUS"
        EditorButton3.Text = "-"
        EditorButton3.Width = 20
        Me.uneSEITE.ButtonsLeft.Add(EditorButton3)
        EditorButton4.Key = "PLUS"
        EditorButton4.Text = "+"
        EditorButton4.Width = 20
        EditorButton5.Key = "MAX"
        EditorButton5.Text = "von"
        EditorButton5.Width = 70
        Me.uneSEITE.ButtonsRight.Add(EditorButton4)
        Me.uneSEITE.ButtonsRight.Add(EditorButton5)
        Me.uneSEITE.FormatString = "N0"
        Me.uneSEITE.Location = New System.Drawing.Point(20, 12)
        Me.uneSEITE.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.uneSEITE.MinValue = 0
        Me.uneSEITE.Name = "uneSEITE"
        Me.uneSEITE.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneSEITE.Size = New System.Drawing.Size(161, 21)
        Me.uneSEITE.TabIndex = 0
        '
        'btnDrucken
        '
        Me.btnDrucken.Location = New System.Drawing.Point(20, 284)
        Me.btnDrucken.Name = "btnDrucken"
        Me.btnDrucken.Size = New System.Drawing.Size(161, 23)
        Me.btnDrucken.TabIndex = 4
        Me.btnDrucken.Text = "D r u c k e n"
        Me.tipDrucken.SetToolTip(Me.btnDrucken, "Linke Maustaste: mit Auswahl des Druckers" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rechte Maustaste" & _
        ": alles drucken auf Default-Drucker")
        Me.btnDrucken.UseVisualStyleBackColor = True
        '
        'btnPageSetup
        '
        Me.btnPageSetup.Location = New System.Drawing.Point(20, 255)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(161, 23)
        Me.btnPageSetup.TabIndex = 3
        Me.btnPageSetup.Text = "Seiteneinrichtung"
        Me.btnPageSetup.UseVisualStyleBackColor = True
        '
        'psdSPNR
        '
        '
        'pdSPNR
        '
        Me.pdSPNR.UseEXDialog = True
        '
        'ppcSPNR
        '
        Me.ppcSPNR.BackColorInternal = System.Drawing.SystemColors.ControlDark
        Me.ppcSPNR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcSPNR.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.ppcSPNR.Location = New System.Drawing.Point(0, 0)
        Me.ppcSPNR.Name = "ppcSPNR"
        Me.ppcSPNR.Size = New System.Drawing.Size(700, 722)
        Me.ppcSPNR.TabIndex = 0
        '
        'DRA00002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(897, 722)
        Me.Controls.Add(Me.SplitPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "DRA00002"
        Me.Text = "DRA00002"
        Me.SplitPGM.Panel1.ResumeLayout(False)
        Me.SplitPGM.Panel2.ResumeLayout(False)
        Me.SplitPGM.Panel2.PerformLayout()
        Me.SplitPGM.ResumeLayout(False)
        Me.grpSuchen.ResumeLayout(False)
        Me.grpSuchen.PerformLayout()
        Me.grpDarstellung.ResumeLayout(False)
        Me.grpDarstellung.PerformLayout()
        Me.grpZoom.ResumeLayout(False)
        Me.grpZoom.PerformLayout()
        CType(Me.ucboZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSEITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ppcSPNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents cbPUR As System.Windows.Forms.CheckBox
    Friend WithEvents psdSPNR As System.Windows.Forms.PageSetupDialog
    Friend WithEvents btnPageSetup As System.Windows.Forms.Button
    Friend WithEvents chkLinien As System.Windows.Forms.CheckBox
    Friend WithEvents chkRahmen As System.Windows.Forms.CheckBox
    Friend WithEvents btnDrucken As System.Windows.Forms.Button
    Friend WithEvents uneSEITE As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents pdSPNR As System.Windows.Forms.PrintDialog
    Friend WithEvents grpZoom As System.Windows.Forms.GroupBox
    Friend WithEvents tipDrucken As System.Windows.Forms.ToolTip
    Friend WithEvents grpDarstellung As System.Windows.Forms.GroupBox
    Friend WithEvents grpSuchen As System.Windows.Forms.GroupBox
    Friend WithEvents txtSuchen As System.Windows.Forms.TextBox
    Friend WithEvents btnSuchenAbNaechster As System.Windows.Forms.Button
    Friend WithEvents btnSuchenAktuell As System.Windows.Forms.Button
    Friend WithEvents ucboZoom As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblEinstellungen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ppcSPNR As Infragistics.Win.Printing.UltraPrintPreviewControl
End Class
