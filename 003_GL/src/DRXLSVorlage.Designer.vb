<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRXLSVorlage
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
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRXLSVorlage))
        Me.statusPGM = New System.Windows.Forms.StatusStrip()
        Me.tsslAnzeige = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.ugXLS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.utePfad = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLLPfad = New System.Windows.Forms.Label()
        Me.uchkMitDruVerw = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmnuDefault = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiDefaultVorlage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDefaultEntfernen = New System.Windows.Forms.ToolStripMenuItem()
        Me.statusPGM.SuspendLayout()
        CType(Me.ugXLS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMitDruVerw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDefault.SuspendLayout()
        Me.SuspendLayout()
        '
        'statusPGM
        '
        Me.statusPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslAnzeige})
        Me.statusPGM.Location = New System.Drawing.Point(0, 200)
        Me.statusPGM.Name = "statusPGM"
        Me.statusPGM.Size = New System.Drawing.Size(826, 22)
        Me.statusPGM.SizingGrip = False
        Me.statusPGM.TabIndex = 8
        '
        'tsslAnzeige
        '
        Me.tsslAnzeige.AutoSize = False
        Me.tsslAnzeige.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsslAnzeige.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslAnzeige.Name = "tsslAnzeige"
        Me.tsslAnzeige.Size = New System.Drawing.Size(300, 17)
        Me.tsslAnzeige.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(725, 164)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "Ausgeben"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(628, 164)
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
        Me.mnuPGM.Size = New System.Drawing.Size(826, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'ugXLS
        '
        Me.ugXLS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugXLS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.TextVAlignAsString = "Middle"
        Me.ugXLS.DisplayLayout.Override.CellAppearance = Appearance41
        Me.ugXLS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugXLS.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugXLS.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugXLS.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugXLS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ugXLS.Location = New System.Drawing.Point(12, 36)
        Me.ugXLS.Name = "ugXLS"
        Me.ugXLS.Size = New System.Drawing.Size(802, 117)
        Me.ugXLS.TabIndex = 24
        Me.ugXLS.TabStop = False
        '
        'utePfad
        '
        Me.utePfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePfad.Location = New System.Drawing.Point(61, 36)
        Me.utePfad.Name = "utePfad"
        Me.utePfad.ReadOnly = True
        Me.utePfad.Size = New System.Drawing.Size(753, 21)
        Me.utePfad.TabIndex = 32
        Me.utePfad.TabStop = False
        '
        'lblLLPfad
        '
        Me.lblLLPfad.AutoSize = True
        Me.lblLLPfad.Location = New System.Drawing.Point(12, 40)
        Me.lblLLPfad.Name = "lblLLPfad"
        Me.lblLLPfad.Size = New System.Drawing.Size(43, 13)
        Me.lblLLPfad.TabIndex = 33
        Me.lblLLPfad.Text = "Vorlage"
        '
        'uchkMitDruVerw
        '
        Me.uchkMitDruVerw.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uchkMitDruVerw.Location = New System.Drawing.Point(372, 166)
        Me.uchkMitDruVerw.Name = "uchkMitDruVerw"
        Me.uchkMitDruVerw.Size = New System.Drawing.Size(171, 20)
        Me.uchkMitDruVerw.TabIndex = 37
        Me.uchkMitDruVerw.Text = "In Druckverwaltung abstellen"
        '
        'cmnuDefault
        '
        Me.cmnuDefault.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDefaultVorlage, Me.tsmiDefaultEntfernen})
        Me.cmnuDefault.Name = "cmnuDefault"
        Me.cmnuDefault.Size = New System.Drawing.Size(223, 48)
        '
        'tsmiDefaultVorlage
        '
        Me.tsmiDefaultVorlage.Name = "tsmiDefaultVorlage"
        Me.tsmiDefaultVorlage.Size = New System.Drawing.Size(222, 22)
        Me.tsmiDefaultVorlage.Text = "Vorlage als Default abstellen"
        '
        'tsmiDefaultEntfernen
        '
        Me.tsmiDefaultEntfernen.Name = "tsmiDefaultEntfernen"
        Me.tsmiDefaultEntfernen.Size = New System.Drawing.Size(222, 22)
        Me.tsmiDefaultEntfernen.Text = "Default-Vorlage entfernen"
        '
        'DRXLSVorlage
        '
        Me.ClientSize = New System.Drawing.Size(826, 222)
        Me.Controls.Add(Me.uchkMitDruVerw)
        Me.Controls.Add(Me.lblLLPfad)
        Me.Controls.Add(Me.utePfad)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.statusPGM)
        Me.Controls.Add(Me.ugXLS)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "DRXLSVorlage"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Excel-Vorlage auswählen"
        Me.statusPGM.ResumeLayout(False)
        Me.statusPGM.PerformLayout()
        CType(Me.ugXLS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMitDruVerw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDefault.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents statusPGM As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslAnzeige As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents ugXLS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents utePfad As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLLPfad As System.Windows.Forms.Label
    Friend WithEvents uchkMitDruVerw As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmnuDefault As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiDefaultVorlage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDefaultEntfernen As System.Windows.Forms.ToolStripMenuItem
End Class
