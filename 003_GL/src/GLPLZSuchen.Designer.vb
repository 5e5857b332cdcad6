<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLPLZSuchen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.btnOK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.ugGLPLZ = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSuchen = New CYLARIA.ENTW.iBS.iBSTextBox()
        CType(Me.ugGLPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(538, 294)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Übernehmen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(446, 294)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(86, 23)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(650, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'ugGLPLZ
        '
        Me.ugGLPLZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugGLPLZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.TextVAlignAsString = "Middle"
        Me.ugGLPLZ.DisplayLayout.Override.CellAppearance = Appearance1
        Me.ugGLPLZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugGLPLZ.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ugGLPLZ.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugGLPLZ.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ugGLPLZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugGLPLZ.Location = New System.Drawing.Point(12, 36)
        Me.ugGLPLZ.Name = "ugGLPLZ"
        Me.ugGLPLZ.Size = New System.Drawing.Size(626, 252)
        Me.ugGLPLZ.TabIndex = 1
        Me.ugGLPLZ.TabStop = False
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 299)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(72, 14)
        Me.UltraLabel1.TabIndex = 151
        Me.UltraLabel1.Text = "Volltextsuche"
        '
        'txtSuchen
        '
        Me.txtSuchen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSuchen.iBSAutoSelect = False
        Me.txtSuchen.iBSDisplayFormat = Nothing
        Me.txtSuchen.iBSFeldTyp = CYLARIA.ENTW.iBS.iBSTextBox.iBSEnumFeldTyp.Allgemein
        Me.txtSuchen.iBSFNr = 0
        Me.txtSuchen.iBSMerkmal01 = Nothing
        Me.txtSuchen.iBSMerkmal02 = Nothing
        Me.txtSuchen.iBSPruefStatus = Nothing
        Me.txtSuchen.iBSSMOD_ok = False
        Me.txtSuchen.Location = New System.Drawing.Point(90, 296)
        Me.txtSuchen.Name = "txtSuchen"
        Me.txtSuchen.Size = New System.Drawing.Size(172, 20)
        Me.txtSuchen.TabIndex = 0
        '
        'GLPLZSuchen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(650, 352)
        Me.Controls.Add(Me.txtSuchen)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ugGLPLZ)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.01"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLPLZSuchen"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Suche in PLZ"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ugGLPLZ, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.txtSuchen, 0)
        CType(Me.ugGLPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents ugGLPLZ As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSuchen As CYLARIA.ENTW.iBS.iBSTextBox
End Class
