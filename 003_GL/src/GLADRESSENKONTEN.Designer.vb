<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENKONTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENKONTEN))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.ugKonten = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneIDENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uteNAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteMC = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.ugKonten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteMC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(473, 228)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 1
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'ugKonten
        '
        Me.ugKonten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugKonten.iBSHilfe_Einsprung = Nothing
        Me.ugKonten.iBSMerkmal01 = Nothing
        Me.ugKonten.iBSMerkmal02 = Nothing
        Me.ugKonten.Location = New System.Drawing.Point(12, 33)
        Me.ugKonten.Name = "ugKonten"
        Me.ugKonten.Size = New System.Drawing.Size(536, 189)
        Me.ugKonten.TabIndex = 2
        Me.ugKonten.TabStop = False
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
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 9)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel1.TabIndex = 5
        Me.IBSLabel1.Text = "Adresse"
        '
        'uneIDENT
        '
        Me.uneIDENT.FormatString = "#########0"
        Me.uneIDENT.iBSAutoSelect = True
        Me.uneIDENT.iBSFNr = 0
        Me.uneIDENT.iBSMerkmal01 = Nothing
        Me.uneIDENT.iBSMerkmal02 = Nothing
        Me.uneIDENT.iBSPruefStatus = Nothing
        Me.uneIDENT.iBSSMOD_ok = False
        Me.uneIDENT.iBSSuchFeld = True
        Me.uneIDENT.Location = New System.Drawing.Point(60, 6)
        Me.uneIDENT.MaskInput = "nnnnnnnnnn"
        Me.uneIDENT.MaxValue = CType(9999999999, Long)
        Me.uneIDENT.MinValue = 0
        Me.uneIDENT.Name = "uneIDENT"
        Me.uneIDENT.Nullable = True
        Me.uneIDENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.uneIDENT.ReadOnly = True
        Me.uneIDENT.Size = New System.Drawing.Size(68, 21)
        Me.uneIDENT.TabIndex = 4
        Me.uneIDENT.TabStop = False
        '
        'uteNAME1
        '
        Me.uteNAME1.iBSAutoSelect = True
        Me.uteNAME1.iBSFNr = 0
        Me.uteNAME1.iBSMerkmal01 = Nothing
        Me.uteNAME1.iBSMerkmal02 = Nothing
        Me.uteNAME1.iBSPruefStatus = Nothing
        Me.uteNAME1.iBSSMOD_ok = False
        Me.uteNAME1.iBSSuchFeld = True
        Me.uteNAME1.Location = New System.Drawing.Point(134, 6)
        Me.uteNAME1.MaxLength = 35
        Me.uteNAME1.Name = "uteNAME1"
        Me.uteNAME1.ReadOnly = True
        Me.uteNAME1.ShowOverflowIndicator = True
        Me.uteNAME1.Size = New System.Drawing.Size(232, 21)
        Me.uteNAME1.TabIndex = 6
        Me.uteNAME1.TabStop = False
        '
        'uteMC
        '
        Me.uteMC.iBSAutoSelect = True
        Me.uteMC.iBSFNr = 0
        Me.uteMC.iBSMerkmal01 = Nothing
        Me.uteMC.iBSMerkmal02 = Nothing
        Me.uteMC.iBSPruefStatus = Nothing
        Me.uteMC.iBSSMOD_ok = False
        Me.uteMC.iBSSuchFeld = True
        Me.uteMC.Location = New System.Drawing.Point(372, 6)
        Me.uteMC.MaxLength = 35
        Me.uteMC.Name = "uteMC"
        Me.uteMC.ReadOnly = True
        Me.uteMC.ShowOverflowIndicator = True
        Me.uteMC.Size = New System.Drawing.Size(176, 21)
        Me.uteMC.TabIndex = 7
        Me.uteMC.TabStop = False
        '
        'GLADRESSENKONTEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 280)
        Me.Controls.Add(Me.uteMC)
        Me.Controls.Add(Me.uteNAME1)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.uneIDENT)
        Me.Controls.Add(Me.ugKonten)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENKONTEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zugeordnete Fibu-Konten"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugKonten, 0)
        Me.Controls.SetChildIndex(Me.uneIDENT, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.uteNAME1, 0)
        Me.Controls.SetChildIndex(Me.uteMC, 0)
        CType(Me.ugKonten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteMC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As FolderBrowserDialog
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugKonten As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneIDENT As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uteNAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteMC As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
