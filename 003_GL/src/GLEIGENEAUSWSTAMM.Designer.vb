Imports iBS_Net_Schnittstelle
Imports System.Xml.Serialization
Imports S_Tools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLEIGENEAUSWSTAMM
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("PFAD")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.uchkMIT_FIRMA = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ucboLISTE = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.uteLISTE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteTEXT1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteAPP_PFAD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ucboAPP = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePFAD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteSTARTMAKRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.uchkMIT_FIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboLISTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteLISTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEXT1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAPP_PFAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.ucboAPP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePFAD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTARTMAKRO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uchkMIT_FIRMA
        '
        Me.uchkMIT_FIRMA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uchkMIT_FIRMA.iBSMerkmal01 = Nothing
        Me.uchkMIT_FIRMA.iBSMerkmal02 = Nothing
        Me.uchkMIT_FIRMA.Location = New System.Drawing.Point(454, 199)
        Me.uchkMIT_FIRMA.Name = "uchkMIT_FIRMA"
        Me.uchkMIT_FIRMA.Size = New System.Drawing.Size(335, 20)
        Me.uchkMIT_FIRMA.TabIndex = 7
        Me.uchkMIT_FIRMA.Text = "Firmen-Nr. übergeben"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 121)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(54, 13)
        Me.IBSLabel10.TabIndex = 129
        Me.IBSLabel10.Text = "Programm"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(634, 238)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 9
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(715, 238)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 8
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'ucboLISTE
        '
        Me.ucboLISTE.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboLISTE.iBSMerkmal01 = Nothing
        Me.ucboLISTE.iBSMerkmal02 = Nothing
        Me.ucboLISTE.Location = New System.Drawing.Point(12, 61)
        Me.ucboLISTE.Name = "ucboLISTE"
        Me.ucboLISTE.Size = New System.Drawing.Size(397, 22)
        Me.ucboLISTE.TabIndex = 0
        Me.ucboLISTE.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(802, 24)
        Me.MenuStrip1.TabIndex = 44
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'uteLISTE
        '
        Me.uteLISTE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteLISTE.iBSAutoSelect = True
        Me.uteLISTE.iBSFNr = 0
        Me.uteLISTE.iBSMerkmal01 = Nothing
        Me.uteLISTE.iBSMerkmal02 = Nothing
        Me.uteLISTE.iBSPruefStatus = Nothing
        Me.uteLISTE.iBSSMOD_ok = False
        Me.uteLISTE.Location = New System.Drawing.Point(12, 89)
        Me.uteLISTE.MaxLength = 8
        Me.uteLISTE.Name = "uteLISTE"
        Me.uteLISTE.Size = New System.Drawing.Size(100, 21)
        Me.uteLISTE.TabIndex = 1
        '
        'uteTEXT1
        '
        Me.uteTEXT1.iBSAutoSelect = True
        Me.uteTEXT1.iBSFNr = 0
        Me.uteTEXT1.iBSMerkmal01 = Nothing
        Me.uteTEXT1.iBSMerkmal02 = Nothing
        Me.uteTEXT1.iBSPruefStatus = Nothing
        Me.uteTEXT1.iBSSMOD_ok = False
        Me.uteTEXT1.Location = New System.Drawing.Point(118, 89)
        Me.uteTEXT1.MaxLength = 80
        Me.uteTEXT1.Name = "uteTEXT1"
        Me.uteTEXT1.Size = New System.Drawing.Size(672, 21)
        Me.uteTEXT1.TabIndex = 2
        '
        'uteAPP_PFAD
        '
        Me.uteAPP_PFAD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.srch_16
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton1.Appearance = Appearance1
        EditorButton1.Key = "PFAD"
        Me.uteAPP_PFAD.ButtonsRight.Add(EditorButton1)
        Me.uteAPP_PFAD.iBSAutoSelect = True
        Me.uteAPP_PFAD.iBSFNr = 0
        Me.uteAPP_PFAD.iBSMerkmal01 = Nothing
        Me.uteAPP_PFAD.iBSMerkmal02 = Nothing
        Me.uteAPP_PFAD.iBSPruefStatus = Nothing
        Me.uteAPP_PFAD.iBSSMOD_ok = False
        Me.uteAPP_PFAD.Location = New System.Drawing.Point(117, 144)
        Me.uteAPP_PFAD.MaxLength = 80
        Me.uteAPP_PFAD.Name = "uteAPP_PFAD"
        Me.uteAPP_PFAD.Size = New System.Drawing.Size(673, 21)
        Me.uteAPP_PFAD.TabIndex = 4
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator1, Me.tsbSuchen, Me.ToolStripSeparator2, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(802, 25)
        Me.toolstripPGM.TabIndex = 142
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Image = My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.ToolTipText = "neuen Parameter anlegen"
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
        Me.tsbLoeschen.Text = "Menü löschen"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = My.Resources.Resources.camera
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Hardcopy"
        '
        'ucboAPP
        '
        Me.ucboAPP.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboAPP.iBSMerkmal01 = Nothing
        Me.ucboAPP.iBSMerkmal02 = Nothing
        Me.ucboAPP.Location = New System.Drawing.Point(117, 116)
        Me.ucboAPP.Name = "ucboAPP"
        Me.ucboAPP.Size = New System.Drawing.Size(123, 22)
        Me.ucboAPP.TabIndex = 3
        Me.ucboAPP.TabStop = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 148)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(75, 13)
        Me.IBSLabel1.TabIndex = 143
        Me.IBSLabel1.Text = "Programmpfad"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 175)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel2.TabIndex = 145
        Me.IBSLabel2.Text = "Pfadname"
        '
        'utePFAD
        '
        Me.utePFAD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.srch_16
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton2.Appearance = Appearance2
        EditorButton2.Key = "PFAD"
        Me.utePFAD.ButtonsRight.Add(EditorButton2)
        Me.utePFAD.iBSAutoSelect = True
        Me.utePFAD.iBSFNr = 0
        Me.utePFAD.iBSMerkmal01 = Nothing
        Me.utePFAD.iBSMerkmal02 = Nothing
        Me.utePFAD.iBSPruefStatus = Nothing
        Me.utePFAD.iBSSMOD_ok = False
        Me.utePFAD.Location = New System.Drawing.Point(117, 171)
        Me.utePFAD.MaxLength = 80
        Me.utePFAD.Name = "utePFAD"
        Me.utePFAD.Size = New System.Drawing.Size(673, 21)
        Me.utePFAD.TabIndex = 5
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(12, 202)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(58, 13)
        Me.IBSLabel3.TabIndex = 146
        Me.IBSLabel3.Text = "Startmakro"
        '
        'uteSTARTMAKRO
        '
        Me.uteSTARTMAKRO.iBSAutoSelect = True
        Me.uteSTARTMAKRO.iBSFNr = 0
        Me.uteSTARTMAKRO.iBSMerkmal01 = Nothing
        Me.uteSTARTMAKRO.iBSMerkmal02 = Nothing
        Me.uteSTARTMAKRO.iBSPruefStatus = Nothing
        Me.uteSTARTMAKRO.iBSSMOD_ok = False
        Me.uteSTARTMAKRO.Location = New System.Drawing.Point(117, 198)
        Me.uteSTARTMAKRO.MaxLength = 40
        Me.uteSTARTMAKRO.Name = "uteSTARTMAKRO"
        Me.uteSTARTMAKRO.Size = New System.Drawing.Size(292, 21)
        Me.uteSTARTMAKRO.TabIndex = 6
        '
        'GLEIGENEAUSWSTAMM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 290)
        Me.Controls.Add(Me.uteSTARTMAKRO)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.utePFAD)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.IBSLabel10)
        Me.Controls.Add(Me.uchkMIT_FIRMA)
        Me.Controls.Add(Me.ucboAPP)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.uteAPP_PFAD)
        Me.Controls.Add(Me.uteTEXT1)
        Me.Controls.Add(Me.uteLISTE)
        Me.Controls.Add(Me.ucboLISTE)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.MenuStrip1)
        Me.iBSRelease = "01.01"
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "GLEIGENEAUSWSTAMM"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Parameter 'Eigene Auswertungen'"
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.ucboLISTE, 0)
        Me.Controls.SetChildIndex(Me.uteLISTE, 0)
        Me.Controls.SetChildIndex(Me.uteTEXT1, 0)
        Me.Controls.SetChildIndex(Me.uteAPP_PFAD, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.ucboAPP, 0)
        Me.Controls.SetChildIndex(Me.uchkMIT_FIRMA, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel10, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.utePFAD, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel3, 0)
        Me.Controls.SetChildIndex(Me.uteSTARTMAKRO, 0)
        CType(Me.uchkMIT_FIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboLISTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteLISTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEXT1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAPP_PFAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.ucboAPP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePFAD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTARTMAKRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ucboLISTE As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents uteLISTE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteTEXT1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteAPP_PFAD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ucboAPP As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uchkMIT_FIRMA As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePFAD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSTARTMAKRO As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
