<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLBENUTZERZUORDNEN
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBENUTZERZUORDNEN))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugZuordnung = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TELLERIOLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboFirmaBenutzer = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ucboVERFAHREN = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.TELLERIOLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboMenName = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.TELLERIOLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnAnzeigen = New CYLARIA.ENTW.iBS.iBSButton()
        Me.TELLERIOLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteUSERLEVEL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uosWas = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.uteFirmaBenutzer = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.ugZuordnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFirmaBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboVERFAHREN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboMenName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUSERLEVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosWas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(765, 753)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Zuordnen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(684, 753)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 8
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(640, 417)
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbd.ShowNewFolderButton = False
        '
        'ugZuordnung
        '
        Me.ugZuordnung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugZuordnung.Enabled = False
        Me.ugZuordnung.iBSHilfe_Einsprung = Nothing
        Me.ugZuordnung.iBSMerkmal01 = Nothing
        Me.ugZuordnung.iBSMerkmal02 = Nothing
        Me.ugZuordnung.Location = New System.Drawing.Point(12, 152)
        Me.ugZuordnung.Name = "ugZuordnung"
        Me.ugZuordnung.Size = New System.Drawing.Size(828, 595)
        Me.ugZuordnung.TabIndex = 6
        '
        'TELLERIOLabel1
        '
        Me.TELLERIOLabel1.AutoSize = True
        Me.TELLERIOLabel1.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel1.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel1.Location = New System.Drawing.Point(12, 71)
        Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
        Me.TELLERIOLabel1.Size = New System.Drawing.Size(32, 13)
        Me.TELLERIOLabel1.TabIndex = 25
        Me.TELLERIOLabel1.Text = "Firma"
        '
        'ucboFirmaBenutzer
        '
        Me.ucboFirmaBenutzer.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFirmaBenutzer.iBSMerkmal01 = Nothing
        Me.ucboFirmaBenutzer.iBSMerkmal02 = Nothing
        Me.ucboFirmaBenutzer.iBSSuchFeld = True
        Me.ucboFirmaBenutzer.Location = New System.Drawing.Point(87, 39)
        Me.ucboFirmaBenutzer.Name = "ucboFirmaBenutzer"
        Me.ucboFirmaBenutzer.Size = New System.Drawing.Size(323, 22)
        Me.ucboFirmaBenutzer.TabIndex = 1
        '
        'ucboVERFAHREN
        '
        Me.ucboVERFAHREN.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboVERFAHREN.iBSMerkmal01 = Nothing
        Me.ucboVERFAHREN.iBSMerkmal02 = Nothing
        Me.ucboVERFAHREN.iBSSuchFeld = True
        Me.ucboVERFAHREN.Location = New System.Drawing.Point(87, 67)
        Me.ucboVERFAHREN.Name = "ucboVERFAHREN"
        Me.ucboVERFAHREN.Size = New System.Drawing.Size(323, 22)
        Me.ucboVERFAHREN.TabIndex = 2
        '
        'TELLERIOLabel2
        '
        Me.TELLERIOLabel2.AutoSize = True
        Me.TELLERIOLabel2.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel2.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel2.Location = New System.Drawing.Point(12, 72)
        Me.TELLERIOLabel2.Name = "TELLERIOLabel2"
        Me.TELLERIOLabel2.Size = New System.Drawing.Size(53, 13)
        Me.TELLERIOLabel2.TabIndex = 27
        Me.TELLERIOLabel2.Text = "Verfahren"
        '
        'ucboMenName
        '
        Me.ucboMenName.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboMenName.iBSMerkmal01 = Nothing
        Me.ucboMenName.iBSMerkmal02 = Nothing
        Me.ucboMenName.iBSSuchFeld = True
        Me.ucboMenName.Location = New System.Drawing.Point(281, 124)
        Me.ucboMenName.Name = "ucboMenName"
        Me.ucboMenName.Size = New System.Drawing.Size(129, 22)
        Me.ucboMenName.TabIndex = 5
        '
        'TELLERIOLabel3
        '
        Me.TELLERIOLabel3.AutoSize = True
        Me.TELLERIOLabel3.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel3.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel3.Location = New System.Drawing.Point(200, 129)
        Me.TELLERIOLabel3.Name = "TELLERIOLabel3"
        Me.TELLERIOLabel3.Size = New System.Drawing.Size(75, 13)
        Me.TELLERIOLabel3.TabIndex = 30
        Me.TELLERIOLabel3.Text = "Menü (Dotnet)"
        '
        'btnAnzeigen
        '
        Me.btnAnzeigen.Enabled = False
        Me.btnAnzeigen.Location = New System.Drawing.Point(12, 95)
        Me.btnAnzeigen.Name = "btnAnzeigen"
        Me.btnAnzeigen.Size = New System.Drawing.Size(828, 23)
        Me.btnAnzeigen.TabIndex = 3
        Me.btnAnzeigen.Text = "Anzeigen"
        Me.btnAnzeigen.UseVisualStyleBackColor = True
        '
        'TELLERIOLabel4
        '
        Me.TELLERIOLabel4.AutoSize = True
        Me.TELLERIOLabel4.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel4.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel4.Location = New System.Drawing.Point(84, 129)
        Me.TELLERIOLabel4.Name = "TELLERIOLabel4"
        Me.TELLERIOLabel4.Size = New System.Drawing.Size(51, 13)
        Me.TELLERIOLabel4.TabIndex = 32
        Me.TELLERIOLabel4.Text = "Userlevel"
        '
        'uteUSERLEVEL
        '
        Me.uteUSERLEVEL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteUSERLEVEL.iBSAutoSelect = False
        Me.uteUSERLEVEL.iBSFNr = 0
        Me.uteUSERLEVEL.iBSMerkmal01 = Nothing
        Me.uteUSERLEVEL.iBSMerkmal02 = Nothing
        Me.uteUSERLEVEL.iBSPruefStatus = Nothing
        Me.uteUSERLEVEL.iBSSMOD_ok = False
        Me.uteUSERLEVEL.Location = New System.Drawing.Point(143, 125)
        Me.uteUSERLEVEL.MaxLength = 1
        Me.uteUSERLEVEL.Name = "uteUSERLEVEL"
        Me.uteUSERLEVEL.Size = New System.Drawing.Size(36, 21)
        Me.uteUSERLEVEL.TabIndex = 4
        '
        'uosWas
        '
        Me.uosWas.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosWas.iBSHilfe_Einsprung = Nothing
        Me.uosWas.iBSMerkmal01 = Nothing
        Me.uosWas.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "FIRMA"
        ValueListItem1.DisplayText = "Firma"
        ValueListItem2.DataValue = "BENUTZER"
        ValueListItem2.DisplayText = "Benutzer"
        Me.uosWas.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosWas.ItemSpacingHorizontal = 20
        Me.uosWas.ItemSpacingVertical = 8
        Me.uosWas.Location = New System.Drawing.Point(87, 12)
        Me.uosWas.Name = "uosWas"
        Me.uosWas.Size = New System.Drawing.Size(323, 21)
        Me.uosWas.TabIndex = 0
        '
        'uteFirmaBenutzer
        '
        Me.uteFirmaBenutzer.AutoSize = True
        Me.uteFirmaBenutzer.iBSMerkmal01 = Nothing
        Me.uteFirmaBenutzer.iBSMerkmal02 = Nothing
        Me.uteFirmaBenutzer.Location = New System.Drawing.Point(12, 44)
        Me.uteFirmaBenutzer.Name = "uteFirmaBenutzer"
        Me.uteFirmaBenutzer.Size = New System.Drawing.Size(0, 13)
        Me.uteFirmaBenutzer.TabIndex = 34
        '
        'GLBENUTZERZUORDNEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 805)
        Me.Controls.Add(Me.uteFirmaBenutzer)
        Me.Controls.Add(Me.uosWas)
        Me.Controls.Add(Me.uteUSERLEVEL)
        Me.Controls.Add(Me.TELLERIOLabel4)
        Me.Controls.Add(Me.btnAnzeigen)
        Me.Controls.Add(Me.TELLERIOLabel3)
        Me.Controls.Add(Me.ucboMenName)
        Me.Controls.Add(Me.ucboVERFAHREN)
        Me.Controls.Add(Me.TELLERIOLabel2)
        Me.Controls.Add(Me.ucboFirmaBenutzer)
        Me.Controls.Add(Me.TELLERIOLabel1)
        Me.Controls.Add(Me.ugZuordnung)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLBENUTZERZUORDNEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Benutzer zu Firmen zuordnen"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.ugZuordnung, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel1, 0)
        Me.Controls.SetChildIndex(Me.ucboFirmaBenutzer, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel2, 0)
        Me.Controls.SetChildIndex(Me.ucboVERFAHREN, 0)
        Me.Controls.SetChildIndex(Me.ucboMenName, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel3, 0)
        Me.Controls.SetChildIndex(Me.btnAnzeigen, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel4, 0)
        Me.Controls.SetChildIndex(Me.uteUSERLEVEL, 0)
        Me.Controls.SetChildIndex(Me.uosWas, 0)
        Me.Controls.SetChildIndex(Me.uteFirmaBenutzer, 0)
        CType(Me.ugZuordnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFirmaBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboVERFAHREN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboMenName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUSERLEVEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosWas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ugZuordnung As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboFirmaBenutzer As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ucboVERFAHREN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboMenName As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnAnzeigen As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TELLERIOLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteUSERLEVEL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uosWas As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uteFirmaBenutzer As CYLARIA.ENTW.iBS.iBSLabel

End Class
