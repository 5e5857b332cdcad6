Partial Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
                "kt entfernen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PRSUCH))
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe an Excel/PDF", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mit einem Doppelklick fügen Sie das gewählte Projekt den Referenzprojekten hinzu" & _
                ", oder Projektwechsel.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen ", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Status des Projektes [Angebot, Auftrag...]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Das gewählte Projekt wird zum aktuellen Projekt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_ANZ9 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ0 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF9 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_REF0 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_EXCEL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRO_ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRO_ID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SPALTEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STATUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KUBEZ1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KUBEZ2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KUBEZ3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BAUHERR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KALKULATOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUBMISSION = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KALKULIERT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BAULEITER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRUPPE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.B_KTR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_SU = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.RB_ALL = New CYLARIA.ENTW.iBS.iBSRadioButton()
        Me.RB_BAULEITER = New CYLARIA.ENTW.iBS.iBSRadioButton()
        Me.RB_KALKULATOR = New CYLARIA.ENTW.iBS.iBSRadioButton()
        Me.RB_BAUHERR = New CYLARIA.ENTW.iBS.iBSRadioButton()
        Me.RB_KUBEZ1 = New CYLARIA.ENTW.iBS.iBSRadioButton()
        Me.SU_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_RE = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.REF_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_STATUS = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tsm_PLANER = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_SU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_SU.SuspendLayout()
        CType(Me.GB_RE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_RE.SuspendLayout()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_STATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'B_ANZ9
        '
        Me.B_ANZ9.Image = My.Resources.Resources.back_16
        Me.B_ANZ9.Location = New System.Drawing.Point(149, 285)
        Me.B_ANZ9.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ9.Name = "B_ANZ9"
        Me.B_ANZ9.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ9.TabIndex = 20
        Me.tipFTaste.SetToolTip(Me.B_ANZ9, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ9.UseVisualStyleBackColor = True
        '
        'B_ANZ8
        '
        Me.B_ANZ8.Image = My.Resources.Resources.back_16
        Me.B_ANZ8.Location = New System.Drawing.Point(149, 257)
        Me.B_ANZ8.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ8.Name = "B_ANZ8"
        Me.B_ANZ8.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ8.TabIndex = 19
        Me.tipFTaste.SetToolTip(Me.B_ANZ8, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ8.UseVisualStyleBackColor = True
        '
        'B_ANZ7
        '
        Me.B_ANZ7.Image = My.Resources.Resources.back_16
        Me.B_ANZ7.Location = New System.Drawing.Point(149, 229)
        Me.B_ANZ7.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ7.Name = "B_ANZ7"
        Me.B_ANZ7.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ7.TabIndex = 18
        Me.tipFTaste.SetToolTip(Me.B_ANZ7, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ7.UseVisualStyleBackColor = True
        '
        'B_ANZ6
        '
        Me.B_ANZ6.Image = My.Resources.Resources.back_16
        Me.B_ANZ6.Location = New System.Drawing.Point(149, 201)
        Me.B_ANZ6.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ6.Name = "B_ANZ6"
        Me.B_ANZ6.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ6.TabIndex = 17
        Me.tipFTaste.SetToolTip(Me.B_ANZ6, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ6.UseVisualStyleBackColor = True
        '
        'B_ANZ5
        '
        Me.B_ANZ5.Image = My.Resources.Resources.back_16
        Me.B_ANZ5.Location = New System.Drawing.Point(149, 173)
        Me.B_ANZ5.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ5.Name = "B_ANZ5"
        Me.B_ANZ5.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ5.TabIndex = 16
        Me.tipFTaste.SetToolTip(Me.B_ANZ5, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ5.UseVisualStyleBackColor = True
        '
        'B_ANZ4
        '
        Me.B_ANZ4.Image = My.Resources.Resources.back_16
        Me.B_ANZ4.Location = New System.Drawing.Point(149, 145)
        Me.B_ANZ4.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ4.Name = "B_ANZ4"
        Me.B_ANZ4.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ4.TabIndex = 15
        Me.tipFTaste.SetToolTip(Me.B_ANZ4, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ4.UseVisualStyleBackColor = True
        '
        'B_ANZ3
        '
        Me.B_ANZ3.Image = My.Resources.Resources.back_16
        Me.B_ANZ3.Location = New System.Drawing.Point(149, 117)
        Me.B_ANZ3.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ3.Name = "B_ANZ3"
        Me.B_ANZ3.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ3.TabIndex = 14
        Me.tipFTaste.SetToolTip(Me.B_ANZ3, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ3.UseVisualStyleBackColor = True
        '
        'B_ANZ2
        '
        Me.B_ANZ2.Image = My.Resources.Resources.back_16
        Me.B_ANZ2.Location = New System.Drawing.Point(149, 89)
        Me.B_ANZ2.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ2.Name = "B_ANZ2"
        Me.B_ANZ2.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ2.TabIndex = 13
        Me.tipFTaste.SetToolTip(Me.B_ANZ2, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ2.UseVisualStyleBackColor = True
        '
        'B_REF2
        '
        Me.B_REF2.ForeColor = System.Drawing.Color.Blue
        Me.B_REF2.Location = New System.Drawing.Point(16, 89)
        Me.B_REF2.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF2.Name = "B_REF2"
        Me.B_REF2.Size = New System.Drawing.Size(133, 25)
        Me.B_REF2.TabIndex = 5
        Me.B_REF2.Text = "Referenzprojekt"
        Me.tipFTaste.SetToolTip(Me.B_REF2, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        UltraToolTipInfo6.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF2, UltraToolTipInfo6)
        Me.B_REF2.UseVisualStyleBackColor = True
        '
        'B_ANZ1
        '
        Me.B_ANZ1.Image = My.Resources.Resources.back_16
        Me.B_ANZ1.Location = New System.Drawing.Point(149, 61)
        Me.B_ANZ1.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ1.Name = "B_ANZ1"
        Me.B_ANZ1.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ1.TabIndex = 4
        Me.tipFTaste.SetToolTip(Me.B_ANZ1, "Anzeigen des Referenzprojektes in der Projektliste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.B_ANZ1.UseVisualStyleBackColor = True
        '
        'B_ANZ0
        '
        Me.B_ANZ0.Image = My.Resources.Resources.back_16
        Me.B_ANZ0.Location = New System.Drawing.Point(149, 33)
        Me.B_ANZ0.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ0.Name = "B_ANZ0"
        Me.B_ANZ0.Size = New System.Drawing.Size(33, 25)
        Me.B_ANZ0.TabIndex = 3
        Me.tipFTaste.SetToolTip(Me.B_ANZ0, "Anzeigen des Referenzprojektes in der Projektliste.")
        Me.B_ANZ0.UseVisualStyleBackColor = True
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(683, 528)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(200, 25)
        Me.F3.TabIndex = 300
        Me.F3.Text = "F3: Alle Projekte einlesen"
        Me.tipFTaste.SetToolTip(Me.F3, "Alle Projekte einlesen")
        '
        'B_REF9
        '
        Me.B_REF9.ForeColor = System.Drawing.Color.Blue
        Me.B_REF9.Location = New System.Drawing.Point(16, 285)
        Me.B_REF9.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF9.Name = "B_REF9"
        Me.B_REF9.Size = New System.Drawing.Size(133, 25)
        Me.B_REF9.TabIndex = 12
        Me.B_REF9.Text = "Referenzprojekt"
        UltraToolTipInfo8.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF9, UltraToolTipInfo8)
        Me.B_REF9.UseVisualStyleBackColor = True
        '
        'B_REF8
        '
        Me.B_REF8.ForeColor = System.Drawing.Color.Blue
        Me.B_REF8.Location = New System.Drawing.Point(16, 257)
        Me.B_REF8.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF8.Name = "B_REF8"
        Me.B_REF8.Size = New System.Drawing.Size(133, 25)
        Me.B_REF8.TabIndex = 11
        Me.B_REF8.Text = "Referenzprojekt"
        UltraToolTipInfo10.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF8, UltraToolTipInfo10)
        Me.B_REF8.UseVisualStyleBackColor = True
        '
        'B_REF7
        '
        Me.B_REF7.ForeColor = System.Drawing.Color.Blue
        Me.B_REF7.Location = New System.Drawing.Point(16, 229)
        Me.B_REF7.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF7.Name = "B_REF7"
        Me.B_REF7.Size = New System.Drawing.Size(133, 25)
        Me.B_REF7.TabIndex = 10
        Me.B_REF7.Text = "Referenzprojekt"
        UltraToolTipInfo12.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF7, UltraToolTipInfo12)
        Me.B_REF7.UseVisualStyleBackColor = True
        '
        'B_REF6
        '
        Me.B_REF6.ForeColor = System.Drawing.Color.Blue
        Me.B_REF6.Location = New System.Drawing.Point(16, 201)
        Me.B_REF6.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF6.Name = "B_REF6"
        Me.B_REF6.Size = New System.Drawing.Size(133, 25)
        Me.B_REF6.TabIndex = 9
        Me.B_REF6.Text = "Referenzprojekt"
        UltraToolTipInfo14.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF6, UltraToolTipInfo14)
        Me.B_REF6.UseVisualStyleBackColor = True
        '
        'B_REF5
        '
        Me.B_REF5.ForeColor = System.Drawing.Color.Blue
        Me.B_REF5.Location = New System.Drawing.Point(16, 173)
        Me.B_REF5.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF5.Name = "B_REF5"
        Me.B_REF5.Size = New System.Drawing.Size(133, 25)
        Me.B_REF5.TabIndex = 8
        Me.B_REF5.Text = "Referenzprojekt"
        UltraToolTipInfo16.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF5, UltraToolTipInfo16)
        Me.B_REF5.UseVisualStyleBackColor = True
        '
        'B_REF4
        '
        Me.B_REF4.ForeColor = System.Drawing.Color.Blue
        Me.B_REF4.Location = New System.Drawing.Point(16, 145)
        Me.B_REF4.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF4.Name = "B_REF4"
        Me.B_REF4.Size = New System.Drawing.Size(133, 25)
        Me.B_REF4.TabIndex = 7
        Me.B_REF4.Text = "Referenzprojekt"
        UltraToolTipInfo18.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF4, UltraToolTipInfo18)
        Me.B_REF4.UseVisualStyleBackColor = True
        '
        'B_REF3
        '
        Me.B_REF3.ForeColor = System.Drawing.Color.Blue
        Me.B_REF3.Location = New System.Drawing.Point(16, 117)
        Me.B_REF3.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF3.Name = "B_REF3"
        Me.B_REF3.Size = New System.Drawing.Size(133, 25)
        Me.B_REF3.TabIndex = 6
        Me.B_REF3.Text = "Referenzprojekt"
        UltraToolTipInfo20.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF3, UltraToolTipInfo20)
        Me.B_REF3.UseVisualStyleBackColor = True
        '
        'B_REF1
        '
        Me.B_REF1.ForeColor = System.Drawing.Color.Blue
        Me.B_REF1.Location = New System.Drawing.Point(16, 61)
        Me.B_REF1.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF1.Name = "B_REF1"
        Me.B_REF1.Size = New System.Drawing.Size(133, 25)
        Me.B_REF1.TabIndex = 1
        Me.B_REF1.Text = "Referenzprojekt"
        UltraToolTipInfo1.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF1, UltraToolTipInfo1)
        Me.B_REF1.UseVisualStyleBackColor = True
        '
        'B_REF0
        '
        Me.B_REF0.AllowDrop = True
        Me.B_REF0.ForeColor = System.Drawing.Color.Blue
        Me.B_REF0.Location = New System.Drawing.Point(16, 33)
        Me.B_REF0.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REF0.Name = "B_REF0"
        Me.B_REF0.Size = New System.Drawing.Size(133, 25)
        Me.B_REF0.TabIndex = 0
        Me.B_REF0.Text = "Referenzprojekt"
        UltraToolTipInfo21.ToolTipText = "Übernahme des selektierten Projektes als Referenzprojekt oder vorhandenes Proje" & _
    "kt entfernen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REF0, UltraToolTipInfo21)
        Me.B_REF0.UseVisualStyleBackColor = True
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Image = CType(resources.GetObject("B_EXCEL.Image"), System.Drawing.Image)
        Me.B_EXCEL.Location = New System.Drawing.Point(1057, 528)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(29, 25)
        Me.B_EXCEL.TabIndex = 275
        UltraToolTipInfo2.ToolTipText = "Übergabe an Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo2)
        Me.B_EXCEL.UseVisualStyleBackColor = True
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 825)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_SPALTEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsb_NORM, Me.B_KTR, Me.ToolStripTextBox1, Me.ToolStripTextBox2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1092, 31)
        Me.MenuStrip1.TabIndex = 271
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_F, Me.ToolStripSeparator12, Me.tsm_PRO_ST, Me.tsm_PRO_ID, Me.ToolStripSeparator7, Me.tsm_EXCEL, Me.ToolStripSeparator6, Me.tsm_NORM, Me.ToolStripSeparator15, Me.tsm_ENDE, Me.ToolStripSeparator16})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 27)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(246, 24)
        Me.tsm_F.Text = "Projekt&finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_PRO_ST
        '
        Me.tsm_PRO_ST.Name = "tsm_PRO_ST"
        Me.tsm_PRO_ST.Size = New System.Drawing.Size(246, 24)
        Me.tsm_PRO_ST.Text = "Protokoll Projektstatus"
        Me.tsm_PRO_ST.ToolTipText = "Suchen nach in Projekten vorhandenen Statusdefinitionen, die nicht [mehr] in der " & _
    "Projektstatusverwaltung vorhanden sind."
        '
        'tsm_PRO_ID
        '
        Me.tsm_PRO_ID.Name = "tsm_PRO_ID"
        Me.tsm_PRO_ID.Size = New System.Drawing.Size(246, 24)
        Me.tsm_PRO_ID.Text = "Protokoll Projektadressen"
        Me.tsm_PRO_ID.ToolTipText = "Suchen nach in Projekten vorhandenen Adressen [Identnummern], die nicht [mehr] in" & _
    " der Adressverwaltung vorhanden sind."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(246, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(246, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellungen der Maske wieder herstellen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(246, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_SPALTEN
        '
        Me.tsm_SPALTEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_STATUS, Me.ToolStripSeparator1, Me.tsm_KUBEZ1, Me.tsm_KUBEZ2, Me.tsm_KUBEZ3, Me.ToolStripSeparator2, Me.tsm_BAUHERR, Me.tsm_PLANER, Me.ToolStripSeparator3, Me.tsm_KALKULATOR, Me.tsm_SUBMISSION, Me.tsm_KALKULIERT, Me.ToolStripSeparator4, Me.tsm_BAULEITER, Me.ToolStripSeparator11})
        Me.tsm_SPALTEN.Name = "tsm_SPALTEN"
        Me.tsm_SPALTEN.Size = New System.Drawing.Size(71, 27)
        Me.tsm_SPALTEN.Text = "Spalten"
        '
        'tsm_STATUS
        '
        Me.tsm_STATUS.AutoSize = False
        Me.tsm_STATUS.CheckOnClick = True
        Me.tsm_STATUS.Name = "tsm_STATUS"
        Me.tsm_STATUS.Size = New System.Drawing.Size(245, 22)
        Me.tsm_STATUS.Text = "Projektstatus"
        Me.tsm_STATUS.ToolTipText = "Die Kosten/Preise der Position werden in der Hauptmaske ständig aktualiert [dauer" & _
    "t länger]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(203, 6)
        '
        'tsm_KUBEZ1
        '
        Me.tsm_KUBEZ1.CheckOnClick = True
        Me.tsm_KUBEZ1.Name = "tsm_KUBEZ1"
        Me.tsm_KUBEZ1.Size = New System.Drawing.Size(206, 24)
        Me.tsm_KUBEZ1.Text = "Kurzbezeichnung 1"
        '
        'tsm_KUBEZ2
        '
        Me.tsm_KUBEZ2.CheckOnClick = True
        Me.tsm_KUBEZ2.Name = "tsm_KUBEZ2"
        Me.tsm_KUBEZ2.Size = New System.Drawing.Size(206, 24)
        Me.tsm_KUBEZ2.Text = "Kurzbezeichnung 2"
        '
        'tsm_KUBEZ3
        '
        Me.tsm_KUBEZ3.CheckOnClick = True
        Me.tsm_KUBEZ3.Name = "tsm_KUBEZ3"
        Me.tsm_KUBEZ3.Size = New System.Drawing.Size(206, 24)
        Me.tsm_KUBEZ3.Text = "Kurzbezeichnung 3"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(203, 6)
        '
        'tsm_BAUHERR
        '
        Me.tsm_BAUHERR.CheckOnClick = True
        Me.tsm_BAUHERR.Name = "tsm_BAUHERR"
        Me.tsm_BAUHERR.Size = New System.Drawing.Size(206, 24)
        Me.tsm_BAUHERR.Text = "Bauherr"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(203, 6)
        '
        'tsm_KALKULATOR
        '
        Me.tsm_KALKULATOR.CheckOnClick = True
        Me.tsm_KALKULATOR.Name = "tsm_KALKULATOR"
        Me.tsm_KALKULATOR.Size = New System.Drawing.Size(206, 24)
        Me.tsm_KALKULATOR.Text = "Kalkulator"
        '
        'tsm_SUBMISSION
        '
        Me.tsm_SUBMISSION.CheckOnClick = True
        Me.tsm_SUBMISSION.Name = "tsm_SUBMISSION"
        Me.tsm_SUBMISSION.Size = New System.Drawing.Size(206, 24)
        Me.tsm_SUBMISSION.Text = "Submissionsdatum"
        '
        'tsm_KALKULIERT
        '
        Me.tsm_KALKULIERT.CheckOnClick = True
        Me.tsm_KALKULIERT.Name = "tsm_KALKULIERT"
        Me.tsm_KALKULIERT.Size = New System.Drawing.Size(206, 24)
        Me.tsm_KALKULIERT.Text = "Kalkulationssumme"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(203, 6)
        '
        'tsm_BAULEITER
        '
        Me.tsm_BAULEITER.CheckOnClick = True
        Me.tsm_BAULEITER.Name = "tsm_BAULEITER"
        Me.tsm_BAULEITER.Size = New System.Drawing.Size(206, 24)
        Me.tsm_BAULEITER.Text = "Bauleiter"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(203, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_GRUPPE, Me.ToolStripSeparator13, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator5, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator9})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 27)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_GRUPPE
        '
        Me.tsm_GRUPPE.CheckOnClick = True
        Me.tsm_GRUPPE.Name = "tsm_GRUPPE"
        Me.tsm_GRUPPE.Size = New System.Drawing.Size(247, 24)
        Me.tsm_GRUPPE.Text = "Projektliste nach Gruppen"
        Me.tsm_GRUPPE.ToolTipText = "Es werden nur diejenigen Projekte gelistet, deren Gruppe mit der Gruppe in Ihren " & _
    "Benutzereinstellungen übereinstimmt."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator8, Me.tsm_QUER, Me.ToolStripSeparator10})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(247, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(247, 24)
        Me.tsm_GRAD.Text = "Schriftgrad"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(142, 24)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(142, 24)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(142, 24)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(142, 24)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(142, 24)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(247, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(247, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(247, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 27)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(146, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'B_KTR
        '
        Me.B_KTR.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.B_KTR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_KTR.Image = My.Resources.Resources.forwd_16
        Me.B_KTR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_KTR.Name = "B_KTR"
        Me.B_KTR.Size = New System.Drawing.Size(23, 24)
        Me.B_KTR.ToolTipText = "Übernahme Projektstatus in die markierten Projekte."
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(380, 27)
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.ReadOnly = True
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(200, 27)
        Me.ToolStripTextBox2.Text = "Projektstatusübernahme:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_SU)
        Me.Panel1.Controls.Add(Me.GB_RE)
        Me.Panel1.Controls.Add(Me.PRANZ)
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1092, 491)
        Me.Panel1.TabIndex = 272
        '
        'GB_SU
        '
        Me.GB_SU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_SU.Controls.Add(Me.RB_ALL)
        Me.GB_SU.Controls.Add(Me.RB_BAULEITER)
        Me.GB_SU.Controls.Add(Me.RB_KALKULATOR)
        Me.GB_SU.Controls.Add(Me.RB_BAUHERR)
        Me.GB_SU.Controls.Add(Me.RB_KUBEZ1)
        Me.GB_SU.Controls.Add(Me.SU_Label)
        Me.GB_SU.iBSHilfe_Einsprung = Nothing
        Me.GB_SU.iBSMerkmal01 = Nothing
        Me.GB_SU.iBSMerkmal02 = Nothing
        Me.GB_SU.Location = New System.Drawing.Point(887, 327)
        Me.GB_SU.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_SU.Name = "GB_SU"
        Me.GB_SU.Size = New System.Drawing.Size(197, 157)
        Me.GB_SU.TabIndex = 266
        Me.GB_SU.Visible = False
        '
        'RB_ALL
        '
        Me.RB_ALL.iBSMerkmal01 = Nothing
        Me.RB_ALL.iBSMerkmal02 = Nothing
        Me.RB_ALL.Location = New System.Drawing.Point(16, 116)
        Me.RB_ALL.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_ALL.Name = "RB_ALL"
        Me.RB_ALL.Size = New System.Drawing.Size(165, 21)
        Me.RB_ALL.TabIndex = 6
        Me.RB_ALL.TabStop = True
        Me.RB_ALL.Text = "Überall"
        Me.RB_ALL.UseVisualStyleBackColor = True
        '
        'RB_BAULEITER
        '
        Me.RB_BAULEITER.iBSMerkmal01 = Nothing
        Me.RB_BAULEITER.iBSMerkmal02 = Nothing
        Me.RB_BAULEITER.Location = New System.Drawing.Point(16, 94)
        Me.RB_BAULEITER.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_BAULEITER.Name = "RB_BAULEITER"
        Me.RB_BAULEITER.Size = New System.Drawing.Size(165, 21)
        Me.RB_BAULEITER.TabIndex = 5
        Me.RB_BAULEITER.TabStop = True
        Me.RB_BAULEITER.Text = "Bauleiter"
        Me.RB_BAULEITER.UseVisualStyleBackColor = True
        '
        'RB_KALKULATOR
        '
        Me.RB_KALKULATOR.iBSMerkmal01 = Nothing
        Me.RB_KALKULATOR.iBSMerkmal02 = Nothing
        Me.RB_KALKULATOR.Location = New System.Drawing.Point(16, 73)
        Me.RB_KALKULATOR.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_KALKULATOR.Name = "RB_KALKULATOR"
        Me.RB_KALKULATOR.Size = New System.Drawing.Size(165, 21)
        Me.RB_KALKULATOR.TabIndex = 4
        Me.RB_KALKULATOR.TabStop = True
        Me.RB_KALKULATOR.Text = "Kalkulator"
        Me.RB_KALKULATOR.UseVisualStyleBackColor = True
        '
        'RB_BAUHERR
        '
        Me.RB_BAUHERR.iBSMerkmal01 = Nothing
        Me.RB_BAUHERR.iBSMerkmal02 = Nothing
        Me.RB_BAUHERR.Location = New System.Drawing.Point(16, 52)
        Me.RB_BAUHERR.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_BAUHERR.Name = "RB_BAUHERR"
        Me.RB_BAUHERR.Size = New System.Drawing.Size(165, 21)
        Me.RB_BAUHERR.TabIndex = 3
        Me.RB_BAUHERR.TabStop = True
        Me.RB_BAUHERR.Text = "Bauherr"
        Me.RB_BAUHERR.UseVisualStyleBackColor = True
        '
        'RB_KUBEZ1
        '
        Me.RB_KUBEZ1.iBSMerkmal01 = Nothing
        Me.RB_KUBEZ1.iBSMerkmal02 = Nothing
        Me.RB_KUBEZ1.Location = New System.Drawing.Point(16, 31)
        Me.RB_KUBEZ1.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_KUBEZ1.Name = "RB_KUBEZ1"
        Me.RB_KUBEZ1.Size = New System.Drawing.Size(165, 21)
        Me.RB_KUBEZ1.TabIndex = 2
        Me.RB_KUBEZ1.TabStop = True
        Me.RB_KUBEZ1.Text = "Kurzbezeichnung"
        Me.RB_KUBEZ1.UseVisualStyleBackColor = True
        '
        'SU_Label
        '
        Me.SU_Label.iBSMerkmal01 = Nothing
        Me.SU_Label.iBSMerkmal02 = Nothing
        Me.SU_Label.Location = New System.Drawing.Point(4, 5)
        Me.SU_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SU_Label.Name = "SU_Label"
        Me.SU_Label.Size = New System.Drawing.Size(188, 25)
        Me.SU_Label.TabIndex = 0
        Me.SU_Label.Text = "Suchen in..."
        Me.SU_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB_RE
        '
        Me.GB_RE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_RE.Controls.Add(Me.B_ANZ9)
        Me.GB_RE.Controls.Add(Me.B_ANZ8)
        Me.GB_RE.Controls.Add(Me.B_ANZ7)
        Me.GB_RE.Controls.Add(Me.B_ANZ6)
        Me.GB_RE.Controls.Add(Me.B_ANZ5)
        Me.GB_RE.Controls.Add(Me.B_ANZ4)
        Me.GB_RE.Controls.Add(Me.B_ANZ3)
        Me.GB_RE.Controls.Add(Me.B_ANZ2)
        Me.GB_RE.Controls.Add(Me.B_REF9)
        Me.GB_RE.Controls.Add(Me.B_REF8)
        Me.GB_RE.Controls.Add(Me.B_REF7)
        Me.GB_RE.Controls.Add(Me.B_REF6)
        Me.GB_RE.Controls.Add(Me.B_REF5)
        Me.GB_RE.Controls.Add(Me.B_REF4)
        Me.GB_RE.Controls.Add(Me.B_REF3)
        Me.GB_RE.Controls.Add(Me.B_REF2)
        Me.GB_RE.Controls.Add(Me.B_ANZ1)
        Me.GB_RE.Controls.Add(Me.B_ANZ0)
        Me.GB_RE.Controls.Add(Me.REF_Label)
        Me.GB_RE.Controls.Add(Me.B_REF1)
        Me.GB_RE.Controls.Add(Me.B_REF0)
        Me.GB_RE.iBSHilfe_Einsprung = Nothing
        Me.GB_RE.iBSMerkmal01 = Nothing
        Me.GB_RE.iBSMerkmal02 = Nothing
        Me.GB_RE.Location = New System.Drawing.Point(887, 4)
        Me.GB_RE.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_RE.Name = "GB_RE"
        Me.GB_RE.Size = New System.Drawing.Size(197, 348)
        Me.GB_RE.TabIndex = 7
        '
        'REF_Label
        '
        Me.REF_Label.iBSMerkmal01 = Nothing
        Me.REF_Label.iBSMerkmal02 = Nothing
        Me.REF_Label.Location = New System.Drawing.Point(3, 5)
        Me.REF_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.REF_Label.Name = "REF_Label"
        Me.REF_Label.Size = New System.Drawing.Size(191, 28)
        Me.REF_Label.TabIndex = 2
        Me.REF_Label.Text = "Referenzprojekte"
        Me.REF_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PRANZ
        '
        Me.PRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance1
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.Location = New System.Drawing.Point(1, 1)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(882, 489)
        Me.PRANZ.TabIndex = 4
        UltraToolTipInfo3.ToolTipText = "Mit einem Doppelklick fügen Sie das gewählte Projekt den Referenzprojekten hinzu" & _
    ", oder Projektwechsel."
        Me.UTOOLTIP.SetUltraToolTip(Me.PRANZ, UltraToolTipInfo3)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(5, 528)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(250, 25)
        Me.SUEIN.TabIndex = 296
        UltraToolTipInfo4.ToolTipText = "Dynamisches Suchen "
        UltraToolTipInfo4.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo4)
        Me.SUEIN.WordWrap = False
        '
        'DD_STATUS
        '
        Me.DD_STATUS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_STATUS.AutoSize = False
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STATUS.DisplayLayout.Appearance = Appearance13
        Me.DD_STATUS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STATUS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STATUS.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STATUS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.DD_STATUS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STATUS.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.DD_STATUS.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STATUS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_STATUS.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_STATUS.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.DD_STATUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_STATUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.DD_STATUS.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_STATUS.DisplayLayout.Override.CellAppearance = Appearance20
        Me.DD_STATUS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_STATUS.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STATUS.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.DD_STATUS.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.DD_STATUS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_STATUS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.DD_STATUS.DisplayLayout.Override.RowAppearance = Appearance23
        Me.DD_STATUS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_STATUS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.DD_STATUS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_STATUS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_STATUS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_STATUS.iBSMerkmal01 = Nothing
        Me.DD_STATUS.iBSMerkmal02 = Nothing
        Me.DD_STATUS.Location = New System.Drawing.Point(870, 3)
        Me.DD_STATUS.Name = "DD_STATUS"
        Me.DD_STATUS.Size = New System.Drawing.Size(172, 25)
        Me.DD_STATUS.TabIndex = 297
        UltraToolTipInfo5.ToolTipText = "Status des Projektes [Angebot, Auftrag...]"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_STATUS, UltraToolTipInfo5)
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.iBSHilfe_Einsprung = Nothing
        Me.F2.iBSMerkmal01 = Nothing
        Me.F2.iBSMerkmal02 = Nothing
        Me.F2.Location = New System.Drawing.Point(483, 528)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(200, 25)
        Me.F2.TabIndex = 298
        Me.F2.Text = "F2: Projektwechsel"
        UltraToolTipInfo7.ToolTipText = "Das gewählte Projekt wird zum aktuellen Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo7)
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(7, 528)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(58, 25)
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Image = My.Resources.Resources.close_16
        Me.F7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F7.Location = New System.Drawing.Point(883, 528)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(171, 25)
        Me.F7.TabIndex = 299
        Me.F7.Text = "F7: Ende"
        '
        'B_MARK
        '
        Me.B_MARK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_MARK.Location = New System.Drawing.Point(283, 528)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(200, 25)
        Me.B_MARK.TabIndex = 301
        Me.B_MARK.Text = "Alle Markieren"
        '
        'tsm_PLANER
        '
        Me.tsm_PLANER.CheckOnClick = True
        Me.tsm_PLANER.Name = "tsm_PLANER"
        Me.tsm_PLANER.Size = New System.Drawing.Size(206, 24)
        Me.tsm_PLANER.Text = "Planer"
        Me.tsm_PLANER.ToolTipText = "Planungsbüro."
        '
        'PRSUCH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1092, 590)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.DD_STATUS)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.B_EXCEL)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "PRSUCH"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PRSUCH - Projekte"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.B_EXCEL, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.DD_STATUS, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_SU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_SU.ResumeLayout(False)
        CType(Me.GB_RE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_RE.ResumeLayout(False)
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_STATUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
