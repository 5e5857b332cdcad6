Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLMenuVerwKopieren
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLMenuVerwKopieren))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.lblNAME = New System.Windows.Forms.Label()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ucboKOPIE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.uosWoher = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.uteDatei = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uosDATEI_ADPG = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        CType(Me.ucboKOPIE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosWoher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteDatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosDATEI_ADPG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(663, 172)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 5
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Abbruch"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(744, 172)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 4
        Me.btnSpeichern.TabStop = False
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'lblNAME
        '
        Me.lblNAME.AutoSize = True
        Me.lblNAME.Location = New System.Drawing.Point(23, 15)
        Me.lblNAME.Name = "lblNAME"
        Me.lblNAME.Size = New System.Drawing.Size(35, 13)
        Me.lblNAME.TabIndex = 5
        Me.lblNAME.Text = "Name"
        '
        'ucboKOPIE
        '
        Me.ucboKOPIE.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboKOPIE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2.TextVAlignAsString = "Middle"
        Me.ucboKOPIE.DisplayLayout.Override.CellAppearance = Appearance2
        Appearance3.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ucboKOPIE.DisplayLayout.Override.RowAppearance = Appearance3
        Me.ucboKOPIE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ucboKOPIE.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboKOPIE.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ucboKOPIE.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboKOPIE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboKOPIE.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboKOPIE.Enabled = False
        Me.ucboKOPIE.Location = New System.Drawing.Point(218, 77)
        Me.ucboKOPIE.MaxLength = 8
        Me.ucboKOPIE.Name = "ucboKOPIE"
        Me.ucboKOPIE.Size = New System.Drawing.Size(124, 22)
        Me.ucboKOPIE.TabIndex = 2
        '
        'uosWoher
        '
        Me.uosWoher.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosWoher.iBSHilfe_Einsprung = Nothing
        Me.uosWoher.iBSMerkmal01 = Nothing
        Me.uosWoher.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "LEER"
        ValueListItem1.DisplayText = "leeres Menü"
        ValueListItem2.DataValue = "KOPIE"
        ValueListItem2.DisplayText = "Kopie von Menü"
        ValueListItem3.DataValue = "DATEI"
        ValueListItem3.DisplayText = "importiere aus"
        Me.uosWoher.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosWoher.ItemSpacingVertical = 10
        Me.uosWoher.Location = New System.Drawing.Point(97, 53)
        Me.uosWoher.Name = "uosWoher"
        Me.uosWoher.Size = New System.Drawing.Size(115, 79)
        Me.uosWoher.TabIndex = 1
        '
        'uteDatei
        '
        Me.uteDatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = My.Resources.Resources.srch_16
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton2.Appearance = Appearance4
        EditorButton2.Key = "PFAD"
        Me.uteDatei.ButtonsRight.Add(EditorButton2)
        Me.uteDatei.Enabled = False
        Me.uteDatei.iBSAutoSelect = False
        Me.uteDatei.iBSFNr = 0
        Me.uteDatei.iBSMerkmal01 = Nothing
        Me.uteDatei.iBSMerkmal02 = Nothing
        Me.uteDatei.iBSPruefStatus = Nothing
        Me.uteDatei.iBSSMOD_ok = False
        Me.uteDatei.Location = New System.Drawing.Point(218, 105)
        Me.uteDatei.Name = "uteDatei"
        Me.uteDatei.ReadOnly = True
        Me.uteDatei.Size = New System.Drawing.Size(601, 21)
        Me.uteDatei.TabIndex = 3
        Me.uteDatei.TabStop = False
        '
        'uteNAME
        '
        Me.uteNAME.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteNAME.iBSAutoSelect = False
        Me.uteNAME.iBSFNr = 0
        Me.uteNAME.iBSMerkmal01 = Nothing
        Me.uteNAME.iBSMerkmal02 = Nothing
        Me.uteNAME.iBSPruefStatus = Nothing
        Me.uteNAME.iBSSMOD_ok = False
        Me.uteNAME.Location = New System.Drawing.Point(97, 11)
        Me.uteNAME.MaxLength = 8
        Me.uteNAME.Name = "uteNAME"
        Me.uteNAME.Size = New System.Drawing.Size(100, 21)
        Me.uteNAME.TabIndex = 0
        '
        'uosDATEI_ADPG
        '
        Me.uosDATEI_ADPG.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosDATEI_ADPG.Enabled = False
        Me.uosDATEI_ADPG.iBSHilfe_Einsprung = Nothing
        Me.uosDATEI_ADPG.iBSMerkmal01 = Nothing
        Me.uosDATEI_ADPG.iBSMerkmal02 = Nothing
        ValueListItem4.DataValue = "NEIN"
        ValueListItem4.DisplayText = "Programme nicht übernehmen"
        ValueListItem5.DataValue = "NEU"
        ValueListItem5.DisplayText = "nur fehlende Programme übernehmen"
        ValueListItem6.DataValue = "UPD"
        ValueListItem6.DisplayText = "alle Programme übernehmen"
        Me.uosDATEI_ADPG.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.uosDATEI_ADPG.ItemSpacingHorizontal = 10
        Me.uosDATEI_ADPG.ItemSpacingVertical = 5
        Me.uosDATEI_ADPG.Location = New System.Drawing.Point(218, 132)
        Me.uosDATEI_ADPG.Name = "uosDATEI_ADPG"
        Me.uosDATEI_ADPG.Size = New System.Drawing.Size(601, 25)
        Me.uosDATEI_ADPG.TabIndex = 6
        '
        'GLMenuVerwKopieren
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(831, 207)
        Me.Controls.Add(Me.uosDATEI_ADPG)
        Me.Controls.Add(Me.uteNAME)
        Me.Controls.Add(Me.uteDatei)
        Me.Controls.Add(Me.uosWoher)
        Me.Controls.Add(Me.ucboKOPIE)
        Me.Controls.Add(Me.lblNAME)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GLMenuVerwKopieren"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Menü kopieren oder einlesen"
        CType(Me.ucboKOPIE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosWoher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteDatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosDATEI_ADPG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents lblNAME As System.Windows.Forms.Label
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ucboKOPIE As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents uosWoher As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uteDatei As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uosDATEI_ADPG As CYLARIA.ENTW.iBS.iBSuOptionSet
End Class
