<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLSBPRUEFEN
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("ANZEIGEN")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.btnOK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udtePruefDatum = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteKTOA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneKTO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uteNAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteNAME2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteSTR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.utePLZ_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udtePruefDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTOA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.TextVAlignAsString = "Middle"
        Me.ugAnzeige.DisplayLayout.Override.CellAppearance = Appearance1
        Me.ugAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ugAnzeige.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(12, 132)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(719, 255)
        Me.ugAnzeige.TabIndex = 0
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(553, 393)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(86, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.Text = "gesehen"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(743, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(645, 393)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Visible = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(12, 36)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel1.TabIndex = 13
        Me.IBSLabel1.Text = "Prüfdatum"
        '
        'udtePruefDatum
        '
        Appearance2.Image = My.Resources.forwd_16
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton1.Appearance = Appearance2
        EditorButton1.Enabled = False
        EditorButton1.Key = "ANZEIGEN"
        EditorButton1.Width = 20
        Me.udtePruefDatum.ButtonsLeft.Add(EditorButton1)
        Me.udtePruefDatum.FormatString = "dd.MM.yyyy"
        Me.udtePruefDatum.iBSAutoSelect = False
        Me.udtePruefDatum.iBSFNr = 0
        Me.udtePruefDatum.iBSMerkmal01 = Nothing
        Me.udtePruefDatum.iBSMerkmal02 = Nothing
        Me.udtePruefDatum.iBSPruefStatus = Nothing
        Me.udtePruefDatum.iBSSMOD_ok = False
        Me.udtePruefDatum.Location = New System.Drawing.Point(73, 32)
        Me.udtePruefDatum.MaskInput = "dd.mm.yyyy"
        Me.udtePruefDatum.Name = "udtePruefDatum"
        Me.udtePruefDatum.Nullable = False
        Me.udtePruefDatum.OhneAktivFarbe = True
        Me.udtePruefDatum.Size = New System.Drawing.Size(129, 21)
        Me.udtePruefDatum.TabIndex = 14
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(12, 64)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel2.TabIndex = 15
        Me.IBSLabel2.Text = "Konto"
        '
        'uteKTOA
        '
        Me.uteKTOA.iBSAutoSelect = False
        Me.uteKTOA.iBSFNr = 0
        Me.uteKTOA.iBSMerkmal01 = Nothing
        Me.uteKTOA.iBSMerkmal02 = Nothing
        Me.uteKTOA.iBSPruefStatus = Nothing
        Me.uteKTOA.iBSSMOD_ok = False
        Me.uteKTOA.Location = New System.Drawing.Point(73, 60)
        Me.uteKTOA.Name = "uteKTOA"
        Me.uteKTOA.OhneAktivFarbe = True
        Me.uteKTOA.ReadOnly = True
        Me.uteKTOA.Size = New System.Drawing.Size(40, 21)
        Me.uteKTOA.TabIndex = 16
        Me.uteKTOA.TabStop = False
        '
        'uneKTO
        '
        Me.uneKTO.FormatString = "0"
        Me.uneKTO.iBSAutoSelect = False
        Me.uneKTO.iBSFNr = 0
        Me.uneKTO.iBSMerkmal01 = Nothing
        Me.uneKTO.iBSMerkmal02 = Nothing
        Me.uneKTO.iBSPruefStatus = Nothing
        Me.uneKTO.iBSSMOD_ok = False
        Me.uneKTO.Location = New System.Drawing.Point(119, 60)
        Me.uneKTO.MaxValue = 9999999999.0R
        Me.uneKTO.MinValue = 0.0R
        Me.uneKTO.Name = "uneKTO"
        Me.uneKTO.Nullable = True
        Me.uneKTO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO.OhneAktivFarbe = True
        Me.uneKTO.ReadOnly = True
        Me.uneKTO.Size = New System.Drawing.Size(83, 21)
        Me.uneKTO.TabIndex = 17
        Me.uneKTO.TabStop = False
        '
        'uteNAME1
        '
        Me.uteNAME1.iBSAutoSelect = False
        Me.uteNAME1.iBSFNr = 0
        Me.uteNAME1.iBSMerkmal01 = Nothing
        Me.uteNAME1.iBSMerkmal02 = Nothing
        Me.uteNAME1.iBSPruefStatus = Nothing
        Me.uteNAME1.iBSSMOD_ok = False
        Me.uteNAME1.Location = New System.Drawing.Point(208, 60)
        Me.uteNAME1.Name = "uteNAME1"
        Me.uteNAME1.OhneAktivFarbe = True
        Me.uteNAME1.ReadOnly = True
        Me.uteNAME1.Size = New System.Drawing.Size(194, 21)
        Me.uteNAME1.TabIndex = 18
        Me.uteNAME1.TabStop = False
        '
        'uteNAME2
        '
        Me.uteNAME2.iBSAutoSelect = False
        Me.uteNAME2.iBSFNr = 0
        Me.uteNAME2.iBSMerkmal01 = Nothing
        Me.uteNAME2.iBSMerkmal02 = Nothing
        Me.uteNAME2.iBSPruefStatus = Nothing
        Me.uteNAME2.iBSSMOD_ok = False
        Me.uteNAME2.Location = New System.Drawing.Point(408, 60)
        Me.uteNAME2.Name = "uteNAME2"
        Me.uteNAME2.OhneAktivFarbe = True
        Me.uteNAME2.ReadOnly = True
        Me.uteNAME2.Size = New System.Drawing.Size(194, 21)
        Me.uteNAME2.TabIndex = 19
        Me.uteNAME2.TabStop = False
        '
        'uteSTR
        '
        Me.uteSTR.iBSAutoSelect = False
        Me.uteSTR.iBSFNr = 0
        Me.uteSTR.iBSMerkmal01 = Nothing
        Me.uteSTR.iBSMerkmal02 = Nothing
        Me.uteSTR.iBSPruefStatus = Nothing
        Me.uteSTR.iBSSMOD_ok = False
        Me.uteSTR.Location = New System.Drawing.Point(208, 87)
        Me.uteSTR.Name = "uteSTR"
        Me.uteSTR.OhneAktivFarbe = True
        Me.uteSTR.ReadOnly = True
        Me.uteSTR.Size = New System.Drawing.Size(194, 21)
        Me.uteSTR.TabIndex = 20
        Me.uteSTR.TabStop = False
        '
        'utePLZ_STR
        '
        Me.utePLZ_STR.iBSAutoSelect = False
        Me.utePLZ_STR.iBSFNr = 0
        Me.utePLZ_STR.iBSMerkmal01 = Nothing
        Me.utePLZ_STR.iBSMerkmal02 = Nothing
        Me.utePLZ_STR.iBSPruefStatus = Nothing
        Me.utePLZ_STR.iBSSMOD_ok = False
        Me.utePLZ_STR.Location = New System.Drawing.Point(408, 87)
        Me.utePLZ_STR.Name = "utePLZ_STR"
        Me.utePLZ_STR.OhneAktivFarbe = True
        Me.utePLZ_STR.ReadOnly = True
        Me.utePLZ_STR.Size = New System.Drawing.Size(60, 21)
        Me.utePLZ_STR.TabIndex = 21
        Me.utePLZ_STR.TabStop = False
        '
        'uteORT
        '
        Me.uteORT.iBSAutoSelect = False
        Me.uteORT.iBSFNr = 0
        Me.uteORT.iBSMerkmal01 = Nothing
        Me.uteORT.iBSMerkmal02 = Nothing
        Me.uteORT.iBSPruefStatus = Nothing
        Me.uteORT.iBSSMOD_ok = False
        Me.uteORT.Location = New System.Drawing.Point(474, 87)
        Me.uteORT.Name = "uteORT"
        Me.uteORT.OhneAktivFarbe = True
        Me.uteORT.ReadOnly = True
        Me.uteORT.Size = New System.Drawing.Size(194, 21)
        Me.uteORT.TabIndex = 22
        Me.uteORT.TabStop = False
        '
        'GLSBPRUEFEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(743, 454)
        Me.Controls.Add(Me.uteORT)
        Me.Controls.Add(Me.utePLZ_STR)
        Me.Controls.Add(Me.uteSTR)
        Me.Controls.Add(Me.uteNAME2)
        Me.Controls.Add(Me.uteNAME1)
        Me.Controls.Add(Me.uneKTO)
        Me.Controls.Add(Me.uteKTOA)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.udtePruefDatum)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLSBPRUEFEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Sonstige Bescheinigungen: Prüfen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.udtePruefDatum, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.uteKTOA, 0)
        Me.Controls.SetChildIndex(Me.uneKTO, 0)
        Me.Controls.SetChildIndex(Me.uteNAME1, 0)
        Me.Controls.SetChildIndex(Me.uteNAME2, 0)
        Me.Controls.SetChildIndex(Me.uteSTR, 0)
        Me.Controls.SetChildIndex(Me.utePLZ_STR, 0)
        Me.Controls.SetChildIndex(Me.uteORT, 0)
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udtePruefDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTOA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnOK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udtePruefDatum As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteKTOA As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uneKTO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uteNAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteNAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteSTR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utePLZ_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteORT As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
