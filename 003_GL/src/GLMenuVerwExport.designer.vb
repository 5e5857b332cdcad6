<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLMenuVerwExport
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLMenuVerwExport))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ucboMENNAME = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblKopie = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uteDatei = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.ucboMENNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteDatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(413, 97)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Abbruch"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(494, 97)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.TabStop = False
        Me.btnSpeichern.Text = "Exportieren"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'ucboMENNAME
        '
        Me.ucboMENNAME.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboMENNAME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.TextVAlignAsString = "Middle"
        Me.ucboMENNAME.DisplayLayout.Override.CellAppearance = Appearance1
        Appearance2.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ucboMENNAME.DisplayLayout.Override.RowAppearance = Appearance2
        Me.ucboMENNAME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ucboMENNAME.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ucboMENNAME.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ucboMENNAME.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ucboMENNAME.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboMENNAME.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboMENNAME.Location = New System.Drawing.Point(109, 12)
        Me.ucboMENNAME.MaxLength = 8
        Me.ucboMENNAME.Name = "ucboMENNAME"
        Me.ucboMENNAME.Size = New System.Drawing.Size(124, 22)
        Me.ucboMENNAME.TabIndex = 1
        '
        'lblKopie
        '
        Me.lblKopie.AutoSize = True
        Me.lblKopie.Location = New System.Drawing.Point(23, 15)
        Me.lblKopie.Name = "lblKopie"
        Me.lblKopie.Size = New System.Drawing.Size(80, 13)
        Me.lblKopie.TabIndex = 14
        Me.lblKopie.Text = "exportieren von"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "in Datei"
        '
        'uteDatei
        '
        Me.uteDatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = Global.GL.My.Resources.Resources.srch_16
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton1.Appearance = Appearance3
        EditorButton1.Key = "PFAD"
        Me.uteDatei.ButtonsRight.Add(EditorButton1)
        Me.uteDatei.iBSAutoSelect = False
        Me.uteDatei.iBSFNr = 0
        Me.uteDatei.iBSMerkmal01 = Nothing
        Me.uteDatei.iBSMerkmal02 = Nothing
        Me.uteDatei.iBSPruefStatus = Nothing
        Me.uteDatei.iBSSMOD_ok = False
        Me.uteDatei.Location = New System.Drawing.Point(109, 53)
        Me.uteDatei.Name = "uteDatei"
        Me.uteDatei.ReadOnly = True
        Me.uteDatei.Size = New System.Drawing.Size(460, 21)
        Me.uteDatei.TabIndex = 16
        Me.uteDatei.TabStop = False
        '
        'GLMenuVerwExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 132)
        Me.Controls.Add(Me.uteDatei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKopie)
        Me.Controls.Add(Me.ucboMENNAME)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GLMenuVerwExport"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Menü ausgeben"
        CType(Me.ucboMENNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteDatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ucboMENNAME As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblKopie As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uteDatei As CYLARIA.ENTW.iBS.iBSuTextEditor

End Class
