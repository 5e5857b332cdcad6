<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLELOTEST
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
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("SUCHEN")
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLELOTEST))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uneStempelYPos = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneStempelXPos = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnStempel = New CYLARIA.ENTW.iBS.iBSButton()
        Me.uteStempelName = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnTORTATIX_RS_ausfuehren = New System.Windows.Forms.Button()
        Me.uteTORTATIX_RS_RoutingStatus = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteTORTATIX_RS_ObjectId = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteDokumentAblegenFile = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteDokumentAblegenMaskId = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteDokumentAblegenName = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnDokumentAblegen = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteHTTP_ObjectId = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnVerschlagwortungLesen = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.uteHTTP_HTTPrequest = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel33 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteHTTP_Benutzer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel34 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteHTTP_Passwort = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel95 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblFunktionsParameter = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboFunctionName = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.btnAufrufFunction = New System.Windows.Forms.Button()
        Me.uteFunctionParameter = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteHTTP_Ergebnis = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeMaskeNeueSuche = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteDokumentAblegenParentOrdnerId = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.uneStempelYPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStempelXPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteStempelName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uteTORTATIX_RS_RoutingStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTORTATIX_RS_ObjectId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.uteDokumentAblegenFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteDokumentAblegenMaskId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteDokumentAblegenName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.uteHTTP_ObjectId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uteHTTP_HTTPrequest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHTTP_Benutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHTTP_Passwort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ucboFunctionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFunctionParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHTTP_Ergebnis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnAusgabeExcel.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.uteDokumentAblegenParentOrdnerId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.uneStempelYPos)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.uneStempelXPos)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.btnStempel)
        Me.UltraTabPageControl1.Controls.Add(Me.uteStempelName)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1059, 530)
        '
        'uneStempelYPos
        '
        Me.uneStempelYPos.FormatString = "0"
        Me.uneStempelYPos.iBSAutoSelect = False
        Me.uneStempelYPos.iBSFNr = 0
        Me.uneStempelYPos.iBSMerkmal01 = Nothing
        Me.uneStempelYPos.iBSMerkmal02 = Nothing
        Me.uneStempelYPos.iBSPruefStatus = Nothing
        Me.uneStempelYPos.iBSSMOD_ok = False
        Me.uneStempelYPos.Location = New System.Drawing.Point(472, 28)
        Me.uneStempelYPos.MaskInput = "nnn"
        Me.uneStempelYPos.MaxValue = 999
        Me.uneStempelYPos.MinValue = 0
        Me.uneStempelYPos.Name = "uneStempelYPos"
        Me.uneStempelYPos.Size = New System.Drawing.Size(39, 21)
        Me.uneStempelYPos.TabIndex = 9
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(434, 32)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel3.TabIndex = 8
        Me.IBSLabel3.Text = "YPos"
        '
        'uneStempelXPos
        '
        Me.uneStempelXPos.FormatString = "0"
        Me.uneStempelXPos.iBSAutoSelect = False
        Me.uneStempelXPos.iBSFNr = 0
        Me.uneStempelXPos.iBSMerkmal01 = Nothing
        Me.uneStempelXPos.iBSMerkmal02 = Nothing
        Me.uneStempelXPos.iBSPruefStatus = Nothing
        Me.uneStempelXPos.iBSSMOD_ok = False
        Me.uneStempelXPos.Location = New System.Drawing.Point(359, 28)
        Me.uneStempelXPos.MaskInput = "nnn"
        Me.uneStempelXPos.MaxValue = 999
        Me.uneStempelXPos.MinValue = 0
        Me.uneStempelXPos.Name = "uneStempelXPos"
        Me.uneStempelXPos.Size = New System.Drawing.Size(39, 21)
        Me.uneStempelXPos.TabIndex = 7
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(321, 32)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel2.TabIndex = 6
        Me.IBSLabel2.Text = "XPos"
        '
        'btnStempel
        '
        Me.btnStempel.Location = New System.Drawing.Point(23, 67)
        Me.btnStempel.Name = "btnStempel"
        Me.btnStempel.Size = New System.Drawing.Size(702, 23)
        Me.btnStempel.TabIndex = 5
        Me.btnStempel.Text = "Stempel auf aktuelles Dokument"
        Me.btnStempel.UseVisualStyleBackColor = True
        '
        'uteStempelName
        '
        Me.uteStempelName.iBSAutoSelect = False
        Me.uteStempelName.iBSFNr = 0
        Me.uteStempelName.iBSMerkmal01 = Nothing
        Me.uteStempelName.iBSMerkmal02 = Nothing
        Me.uteStempelName.iBSPruefStatus = Nothing
        Me.uteStempelName.iBSSMOD_ok = False
        Me.uteStempelName.Location = New System.Drawing.Point(97, 28)
        Me.uteStempelName.Name = "uteStempelName"
        Me.uteStempelName.Size = New System.Drawing.Size(180, 21)
        Me.uteStempelName.TabIndex = 4
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(20, 32)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(71, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Stempelname"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1059, 530)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnTORTATIX_RS_ausfuehren)
        Me.GroupBox1.Controls.Add(Me.uteTORTATIX_RS_RoutingStatus)
        Me.GroupBox1.Controls.Add(Me.IBSLabel5)
        Me.GroupBox1.Controls.Add(Me.uteTORTATIX_RS_ObjectId)
        Me.GroupBox1.Controls.Add(Me.IBSLabel4)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(728, 135)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "RoutingStatus setzen"
        '
        'btnTORTATIX_RS_ausfuehren
        '
        Me.btnTORTATIX_RS_ausfuehren.Location = New System.Drawing.Point(390, 25)
        Me.btnTORTATIX_RS_ausfuehren.Name = "btnTORTATIX_RS_ausfuehren"
        Me.btnTORTATIX_RS_ausfuehren.Size = New System.Drawing.Size(172, 24)
        Me.btnTORTATIX_RS_ausfuehren.TabIndex = 4
        Me.btnTORTATIX_RS_ausfuehren.Text = "RoutingStatus setzen"
        '
        'uteTORTATIX_RS_RoutingStatus
        '
        Me.uteTORTATIX_RS_RoutingStatus.iBSAutoSelect = False
        Me.uteTORTATIX_RS_RoutingStatus.iBSFNr = 0
        Me.uteTORTATIX_RS_RoutingStatus.iBSMerkmal01 = Nothing
        Me.uteTORTATIX_RS_RoutingStatus.iBSMerkmal02 = Nothing
        Me.uteTORTATIX_RS_RoutingStatus.iBSPruefStatus = Nothing
        Me.uteTORTATIX_RS_RoutingStatus.iBSSMOD_ok = False
        Me.uteTORTATIX_RS_RoutingStatus.Location = New System.Drawing.Point(271, 27)
        Me.uteTORTATIX_RS_RoutingStatus.Name = "uteTORTATIX_RS_RoutingStatus"
        Me.uteTORTATIX_RS_RoutingStatus.Size = New System.Drawing.Size(70, 21)
        Me.uteTORTATIX_RS_RoutingStatus.TabIndex = 3
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(159, 31)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(106, 13)
        Me.IBSLabel5.TabIndex = 2
        Me.IBSLabel5.Text = "Neuer RoutingStatus"
        '
        'uteTORTATIX_RS_ObjectId
        '
        Me.uteTORTATIX_RS_ObjectId.iBSAutoSelect = False
        Me.uteTORTATIX_RS_ObjectId.iBSFNr = 0
        Me.uteTORTATIX_RS_ObjectId.iBSMerkmal01 = Nothing
        Me.uteTORTATIX_RS_ObjectId.iBSMerkmal02 = Nothing
        Me.uteTORTATIX_RS_ObjectId.iBSPruefStatus = Nothing
        Me.uteTORTATIX_RS_ObjectId.iBSSMOD_ok = False
        Me.uteTORTATIX_RS_ObjectId.Location = New System.Drawing.Point(71, 27)
        Me.uteTORTATIX_RS_ObjectId.Name = "uteTORTATIX_RS_ObjectId"
        Me.uteTORTATIX_RS_ObjectId.Size = New System.Drawing.Size(70, 21)
        Me.uteTORTATIX_RS_ObjectId.TabIndex = 1
        Me.uteTORTATIX_RS_ObjectId.Text = "15724"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(18, 31)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(47, 13)
        Me.IBSLabel4.TabIndex = 0
        Me.IBSLabel4.Text = "ObjectId"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox4)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl4.Controls.Add(Me.IBSLabel9)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl4.Controls.Add(Me.uteHTTP_Ergebnis)
        Me.UltraTabPageControl4.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl4.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1059, 530)
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.IBSLabel14)
        Me.GroupBox5.Controls.Add(Me.uteDokumentAblegenParentOrdnerId)
        Me.GroupBox5.Controls.Add(Me.IBSLabel13)
        Me.GroupBox5.Controls.Add(Me.uteDokumentAblegenFile)
        Me.GroupBox5.Controls.Add(Me.IBSLabel12)
        Me.GroupBox5.Controls.Add(Me.uteDokumentAblegenMaskId)
        Me.GroupBox5.Controls.Add(Me.IBSLabel11)
        Me.GroupBox5.Controls.Add(Me.uteDokumentAblegenName)
        Me.GroupBox5.Controls.Add(Me.btnDokumentAblegen)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 289)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(526, 187)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Dokument ablegen"
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(16, 110)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel13.TabIndex = 31
        Me.IBSLabel13.Text = "Datei"
        '
        'uteDokumentAblegenFile
        '
        EditorButton1.Key = "SUCHEN"
        EditorButton1.Text = ">>"
        EditorButton1.Width = 25
        Me.uteDokumentAblegenFile.ButtonsRight.Add(EditorButton1)
        Me.uteDokumentAblegenFile.iBSAutoSelect = False
        Me.uteDokumentAblegenFile.iBSFNr = 0
        Me.uteDokumentAblegenFile.iBSMerkmal01 = Nothing
        Me.uteDokumentAblegenFile.iBSMerkmal02 = Nothing
        Me.uteDokumentAblegenFile.iBSPruefStatus = Nothing
        Me.uteDokumentAblegenFile.iBSSMOD_ok = False
        Me.uteDokumentAblegenFile.Location = New System.Drawing.Point(110, 106)
        Me.uteDokumentAblegenFile.Name = "uteDokumentAblegenFile"
        Me.uteDokumentAblegenFile.Size = New System.Drawing.Size(376, 21)
        Me.uteDokumentAblegenFile.TabIndex = 30
        Me.uteDokumentAblegenFile.Text = "C:\Daten\Regieberichte\Beispiel.pdf"
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(17, 83)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(42, 13)
        Me.IBSLabel12.TabIndex = 29
        Me.IBSLabel12.Text = "MaskId"
        '
        'uteDokumentAblegenMaskId
        '
        Me.uteDokumentAblegenMaskId.iBSAutoSelect = False
        Me.uteDokumentAblegenMaskId.iBSFNr = 0
        Me.uteDokumentAblegenMaskId.iBSMerkmal01 = Nothing
        Me.uteDokumentAblegenMaskId.iBSMerkmal02 = Nothing
        Me.uteDokumentAblegenMaskId.iBSPruefStatus = Nothing
        Me.uteDokumentAblegenMaskId.iBSSMOD_ok = False
        Me.uteDokumentAblegenMaskId.Location = New System.Drawing.Point(111, 79)
        Me.uteDokumentAblegenMaskId.Name = "uteDokumentAblegenMaskId"
        Me.uteDokumentAblegenMaskId.Size = New System.Drawing.Size(206, 21)
        Me.uteDokumentAblegenMaskId.TabIndex = 28
        Me.uteDokumentAblegenMaskId.Text = "2"
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(16, 56)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel11.TabIndex = 27
        Me.IBSLabel11.Text = "Name"
        '
        'uteDokumentAblegenName
        '
        Me.uteDokumentAblegenName.iBSAutoSelect = False
        Me.uteDokumentAblegenName.iBSFNr = 0
        Me.uteDokumentAblegenName.iBSMerkmal01 = Nothing
        Me.uteDokumentAblegenName.iBSMerkmal02 = Nothing
        Me.uteDokumentAblegenName.iBSPruefStatus = Nothing
        Me.uteDokumentAblegenName.iBSSMOD_ok = False
        Me.uteDokumentAblegenName.Location = New System.Drawing.Point(110, 52)
        Me.uteDokumentAblegenName.Name = "uteDokumentAblegenName"
        Me.uteDokumentAblegenName.Size = New System.Drawing.Size(206, 21)
        Me.uteDokumentAblegenName.TabIndex = 26
        Me.uteDokumentAblegenName.Text = "Test"
        '
        'btnDokumentAblegen
        '
        Me.btnDokumentAblegen.Location = New System.Drawing.Point(340, 157)
        Me.btnDokumentAblegen.Name = "btnDokumentAblegen"
        Me.btnDokumentAblegen.Size = New System.Drawing.Size(146, 24)
        Me.btnDokumentAblegen.TabIndex = 25
        Me.btnDokumentAblegen.Text = "Funktion aufrufen"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.IBSLabel6)
        Me.GroupBox4.Controls.Add(Me.uteHTTP_ObjectId)
        Me.GroupBox4.Controls.Add(Me.btnVerschlagwortungLesen)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 100)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(526, 66)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Verschlagwortung lesen"
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(16, 29)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(47, 13)
        Me.IBSLabel6.TabIndex = 16
        Me.IBSLabel6.Text = "ObjectId"
        '
        'uteHTTP_ObjectId
        '
        Me.uteHTTP_ObjectId.iBSAutoSelect = False
        Me.uteHTTP_ObjectId.iBSFNr = 0
        Me.uteHTTP_ObjectId.iBSMerkmal01 = Nothing
        Me.uteHTTP_ObjectId.iBSMerkmal02 = Nothing
        Me.uteHTTP_ObjectId.iBSPruefStatus = Nothing
        Me.uteHTTP_ObjectId.iBSSMOD_ok = False
        Me.uteHTTP_ObjectId.Location = New System.Drawing.Point(110, 25)
        Me.uteHTTP_ObjectId.Name = "uteHTTP_ObjectId"
        Me.uteHTTP_ObjectId.Size = New System.Drawing.Size(70, 21)
        Me.uteHTTP_ObjectId.TabIndex = 17
        Me.uteHTTP_ObjectId.Text = "15724"
        '
        'btnVerschlagwortungLesen
        '
        Me.btnVerschlagwortungLesen.Location = New System.Drawing.Point(340, 22)
        Me.btnVerschlagwortungLesen.Name = "btnVerschlagwortungLesen"
        Me.btnVerschlagwortungLesen.Size = New System.Drawing.Size(146, 24)
        Me.btnVerschlagwortungLesen.TabIndex = 19
        Me.btnVerschlagwortungLesen.Text = "Verschlagwortung lesen"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.uteHTTP_HTTPrequest)
        Me.GroupBox3.Controls.Add(Me.IBSLabel33)
        Me.GroupBox3.Controls.Add(Me.uteHTTP_Benutzer)
        Me.GroupBox3.Controls.Add(Me.IBSLabel34)
        Me.GroupBox3.Controls.Add(Me.uteHTTP_Passwort)
        Me.GroupBox3.Controls.Add(Me.IBSLabel95)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(526, 82)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        '
        'uteHTTP_HTTPrequest
        '
        Me.uteHTTP_HTTPrequest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteHTTP_HTTPrequest.iBSAutoSelect = True
        Me.uteHTTP_HTTPrequest.iBSFNr = 0
        Me.uteHTTP_HTTPrequest.iBSMerkmal01 = Nothing
        Me.uteHTTP_HTTPrequest.iBSMerkmal02 = Nothing
        Me.uteHTTP_HTTPrequest.iBSPruefStatus = Nothing
        Me.uteHTTP_HTTPrequest.iBSSMOD_ok = False
        Me.uteHTTP_HTTPrequest.Location = New System.Drawing.Point(100, 19)
        Me.uteHTTP_HTTPrequest.Name = "uteHTTP_HTTPrequest"
        Me.uteHTTP_HTTPrequest.ShowOverflowIndicator = True
        Me.uteHTTP_HTTPrequest.Size = New System.Drawing.Size(420, 21)
        Me.uteHTTP_HTTPrequest.TabIndex = 14
        Me.uteHTTP_HTTPrequest.Text = "http://203.0.113.10:9090/rest-IBSDEV"
        '
        'IBSLabel33
        '
        Me.IBSLabel33.AutoSize = True
        Me.IBSLabel33.iBSMerkmal01 = Nothing
        Me.IBSLabel33.iBSMerkmal02 = Nothing
        Me.IBSLabel33.Location = New System.Drawing.Point(97, 50)
        Me.IBSLabel33.Name = "IBSLabel33"
        Me.IBSLabel33.Size = New System.Drawing.Size(73, 13)
        Me.IBSLabel33.TabIndex = 12
        Me.IBSLabel33.Text = "ELO-Benutzer"
        '
        'uteHTTP_Benutzer
        '
        Me.uteHTTP_Benutzer.iBSAutoSelect = True
        Me.uteHTTP_Benutzer.iBSFNr = 0
        Me.uteHTTP_Benutzer.iBSMerkmal01 = Nothing
        Me.uteHTTP_Benutzer.iBSMerkmal02 = Nothing
        Me.uteHTTP_Benutzer.iBSPruefStatus = Nothing
        Me.uteHTTP_Benutzer.iBSSMOD_ok = False
        Me.uteHTTP_Benutzer.Location = New System.Drawing.Point(176, 46)
        Me.uteHTTP_Benutzer.Name = "uteHTTP_Benutzer"
        Me.uteHTTP_Benutzer.ShowOverflowIndicator = True
        Me.uteHTTP_Benutzer.Size = New System.Drawing.Size(141, 21)
        Me.uteHTTP_Benutzer.TabIndex = 9
        Me.uteHTTP_Benutzer.Text = "0"
        '
        'IBSLabel34
        '
        Me.IBSLabel34.AutoSize = True
        Me.IBSLabel34.iBSMerkmal01 = Nothing
        Me.IBSLabel34.iBSMerkmal02 = Nothing
        Me.IBSLabel34.Location = New System.Drawing.Point(323, 50)
        Me.IBSLabel34.Name = "IBSLabel34"
        Me.IBSLabel34.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel34.TabIndex = 13
        Me.IBSLabel34.Text = "Passwort"
        '
        'uteHTTP_Passwort
        '
        Me.uteHTTP_Passwort.iBSAutoSelect = True
        Me.uteHTTP_Passwort.iBSFNr = 0
        Me.uteHTTP_Passwort.iBSMerkmal01 = Nothing
        Me.uteHTTP_Passwort.iBSMerkmal02 = Nothing
        Me.uteHTTP_Passwort.iBSPruefStatus = Nothing
        Me.uteHTTP_Passwort.iBSSMOD_ok = False
        Me.uteHTTP_Passwort.Location = New System.Drawing.Point(379, 46)
        Me.uteHTTP_Passwort.Name = "uteHTTP_Passwort"
        Me.uteHTTP_Passwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteHTTP_Passwort.ShowOverflowIndicator = True
        Me.uteHTTP_Passwort.Size = New System.Drawing.Size(141, 21)
        Me.uteHTTP_Passwort.TabIndex = 10
        Me.uteHTTP_Passwort.Text = "<PASSWORT>"
        '
        'IBSLabel95
        '
        Me.IBSLabel95.AutoSize = True
        Me.IBSLabel95.iBSMerkmal01 = Nothing
        Me.IBSLabel95.iBSMerkmal02 = Nothing
        Me.IBSLabel95.Location = New System.Drawing.Point(6, 23)
        Me.IBSLabel95.Name = "IBSLabel95"
        Me.IBSLabel95.Size = New System.Drawing.Size(79, 13)
        Me.IBSLabel95.TabIndex = 15
        Me.IBSLabel95.Text = "HTTP-Request"
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(553, 17)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(182, 13)
        Me.IBSLabel9.TabIndex = 21
        Me.IBSLabel9.Text = "Rückgabe-String des HTTP-Request"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.IBSLabel10)
        Me.GroupBox2.Controls.Add(Me.lblFunktionsParameter)
        Me.GroupBox2.Controls.Add(Me.ucboFunctionName)
        Me.GroupBox2.Controls.Add(Me.btnAufrufFunction)
        Me.GroupBox2.Controls.Add(Me.uteFunctionParameter)
        Me.GroupBox2.Controls.Add(Me.IBSLabel8)
        Me.GroupBox2.Controls.Add(Me.IBSLabel7)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 172)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(526, 111)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Funktionsaufruf"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.ForeColor = System.Drawing.Color.ForestGreen
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(16, 81)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(62, 13)
        Me.IBSLabel10.TabIndex = 24
        Me.IBSLabel10.Text = "(¶ ist Alt-20)"
        '
        'lblFunktionsParameter
        '
        Me.lblFunktionsParameter.AutoSize = True
        Me.lblFunktionsParameter.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblFunktionsParameter.iBSMerkmal01 = Nothing
        Me.lblFunktionsParameter.iBSMerkmal02 = Nothing
        Me.lblFunktionsParameter.Location = New System.Drawing.Point(107, 81)
        Me.lblFunktionsParameter.Name = "lblFunktionsParameter"
        Me.lblFunktionsParameter.Size = New System.Drawing.Size(101, 13)
        Me.lblFunktionsParameter.TabIndex = 23
        Me.lblFunktionsParameter.Text = "FunktionsParameter"
        '
        'ucboFunctionName
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ucboFunctionName.DisplayLayout.Appearance = Appearance1
        Me.ucboFunctionName.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ucboFunctionName.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboFunctionName.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboFunctionName.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.ucboFunctionName.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboFunctionName.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.ucboFunctionName.DisplayLayout.MaxColScrollRegions = 1
        Me.ucboFunctionName.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucboFunctionName.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ucboFunctionName.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.ucboFunctionName.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ucboFunctionName.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.ucboFunctionName.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ucboFunctionName.DisplayLayout.Override.CellAppearance = Appearance8
        Me.ucboFunctionName.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ucboFunctionName.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboFunctionName.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.ucboFunctionName.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.ucboFunctionName.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ucboFunctionName.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.ucboFunctionName.DisplayLayout.Override.RowAppearance = Appearance11
        Me.ucboFunctionName.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ucboFunctionName.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.ucboFunctionName.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ucboFunctionName.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ucboFunctionName.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ucboFunctionName.iBSMerkmal01 = Nothing
        Me.ucboFunctionName.iBSMerkmal02 = Nothing
        Me.ucboFunctionName.Location = New System.Drawing.Point(110, 20)
        Me.ucboFunctionName.Name = "ucboFunctionName"
        Me.ucboFunctionName.Size = New System.Drawing.Size(206, 22)
        Me.ucboFunctionName.TabIndex = 22
        '
        'btnAufrufFunction
        '
        Me.btnAufrufFunction.Location = New System.Drawing.Point(340, 45)
        Me.btnAufrufFunction.Name = "btnAufrufFunction"
        Me.btnAufrufFunction.Size = New System.Drawing.Size(146, 24)
        Me.btnAufrufFunction.TabIndex = 21
        Me.btnAufrufFunction.Text = "Funktion aufrufen"
        '
        'uteFunctionParameter
        '
        Me.uteFunctionParameter.iBSAutoSelect = False
        Me.uteFunctionParameter.iBSFNr = 0
        Me.uteFunctionParameter.iBSMerkmal01 = Nothing
        Me.uteFunctionParameter.iBSMerkmal02 = Nothing
        Me.uteFunctionParameter.iBSPruefStatus = Nothing
        Me.uteFunctionParameter.iBSSMOD_ok = False
        Me.uteFunctionParameter.Location = New System.Drawing.Point(110, 48)
        Me.uteFunctionParameter.Name = "uteFunctionParameter"
        Me.uteFunctionParameter.Size = New System.Drawing.Size(206, 21)
        Me.uteFunctionParameter.TabIndex = 21
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(16, 52)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel8.TabIndex = 20
        Me.IBSLabel8.Text = "Parameter"
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(16, 25)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(79, 13)
        Me.IBSLabel7.TabIndex = 18
        Me.IBSLabel7.Text = "Funktionsname"
        '
        'uteHTTP_Ergebnis
        '
        Me.uteHTTP_Ergebnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteHTTP_Ergebnis.iBSAutoSelect = False
        Me.uteHTTP_Ergebnis.iBSFNr = 0
        Me.uteHTTP_Ergebnis.iBSMerkmal01 = Nothing
        Me.uteHTTP_Ergebnis.iBSMerkmal02 = Nothing
        Me.uteHTTP_Ergebnis.iBSPruefStatus = Nothing
        Me.uteHTTP_Ergebnis.iBSSMOD_ok = False
        Me.uteHTTP_Ergebnis.Location = New System.Drawing.Point(556, 40)
        Me.uteHTTP_Ergebnis.Multiline = True
        Me.uteHTTP_Ergebnis.Name = "uteHTTP_Ergebnis"
        Me.uteHTTP_Ergebnis.OhneAktivFarbe = True
        Me.uteHTTP_Ergebnis.ReadOnly = True
        Me.uteHTTP_Ergebnis.ShowOverflowIndicator = True
        Me.uteHTTP_Ergebnis.Size = New System.Drawing.Size(491, 457)
        Me.uteHTTP_Ergebnis.TabIndex = 18
        Me.uteHTTP_Ergebnis.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(970, 503)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.Visible = False
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(884, 503)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(80, 24)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.Text = "Ende"
        '
        'cmnAusgabeExcel
        '
        Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
        Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
        Me.cmnAusgabeExcel.Size = New System.Drawing.Size(180, 26)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(179, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 526)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1065, 24)
        Me.mnuPGM.TabIndex = 31
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripMenuItem1, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Enabled = False
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Enabled = False
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Enabled = False
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Enabled = False
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem3.Text = "----------------------------"
        '
        'tsmiMaskeMaskeNeueSuche
        '
        Me.tsmiMaskeMaskeNeueSuche.Enabled = False
        Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
        Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem1.Text = "----------------------------"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiHilfe
        '
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe, Me.tsmiHilfeInfo})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
        Me.tsmiHilfe.Text = "?"
        '
        'tsmiHilfeHilfe
        '
        Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'tsmiHilfeInfo
        '
        Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
        Me.tsmiHilfeInfo.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeInfo.Text = "Info..."
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1065, 25)
        Me.toolstripPGM.TabIndex = 34
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = CType(resources.GetObject("tsbNeu.Image"), System.Drawing.Image)
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neuer Datensatz"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
        Me.tsbSpeichern.Image = CType(resources.GetObject("tsbSpeichern.Image"), System.Drawing.Image)
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "ToolStripButton1"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = CType(resources.GetObject("tsbLoeschen.Image"), System.Drawing.Image)
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = CType(resources.GetObject("tsbEnde.Image"), System.Drawing.Image)
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Enabled = False
        Me.tsbSuchen.Image = CType(resources.GetObject("tsbSuchen.Image"), System.Drawing.Image)
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Location = New System.Drawing.Point(2, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(1063, 556)
        Me.utcPGM.TabIndex = 35
        UltraTab1.Key = "STEMPEL"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Stempel"
        UltraTab2.Key = "TORTATIX"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Tortatix"
        UltraTab3.Key = "HTTP"
        UltraTab3.TabPage = Me.UltraTabPageControl4
        UltraTab3.Text = "http-Request"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnOK)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1059, 530)
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(17, 29)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(79, 13)
        Me.IBSLabel14.TabIndex = 33
        Me.IBSLabel14.Text = "ParentOrdnerId"
        '
        'uteDokumentAblegenParentOrdnerId
        '
        Me.uteDokumentAblegenParentOrdnerId.iBSAutoSelect = False
        Me.uteDokumentAblegenParentOrdnerId.iBSFNr = 0
        Me.uteDokumentAblegenParentOrdnerId.iBSMerkmal01 = Nothing
        Me.uteDokumentAblegenParentOrdnerId.iBSMerkmal02 = Nothing
        Me.uteDokumentAblegenParentOrdnerId.iBSPruefStatus = Nothing
        Me.uteDokumentAblegenParentOrdnerId.iBSSMOD_ok = False
        Me.uteDokumentAblegenParentOrdnerId.Location = New System.Drawing.Point(111, 25)
        Me.uteDokumentAblegenParentOrdnerId.Name = "uteDokumentAblegenParentOrdnerId"
        Me.uteDokumentAblegenParentOrdnerId.Size = New System.Drawing.Size(206, 21)
        Me.uteDokumentAblegenParentOrdnerId.TabIndex = 32
        Me.uteDokumentAblegenParentOrdnerId.Text = "3737"
        '
        'GLELOTEST
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1065, 637)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLELOTEST"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "ELO - Testmaske"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.uneStempelYPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStempelXPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteStempelName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteTORTATIX_RS_RoutingStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTORTATIX_RS_ObjectId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.uteDokumentAblegenFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteDokumentAblegenMaskId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteDokumentAblegenName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.uteHTTP_ObjectId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.uteHTTP_HTTPrequest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHTTP_Benutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHTTP_Passwort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ucboFunctionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFunctionParameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHTTP_Ergebnis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnAusgabeExcel.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.uteDokumentAblegenParentOrdnerId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnAusgabeExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeMaskeNeueSuche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnStempel As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents uteStempelName As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneStempelYPos As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneStempelXPos As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnTORTATIX_RS_ausfuehren As System.Windows.Forms.Button
    Friend WithEvents uteTORTATIX_RS_RoutingStatus As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteTORTATIX_RS_ObjectId As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uteHTTP_Passwort As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel34 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteHTTP_Benutzer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel33 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteHTTP_HTTPrequest As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel95 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteHTTP_ObjectId As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnVerschlagwortungLesen As System.Windows.Forms.Button
    Friend WithEvents uteHTTP_Ergebnis As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAufrufFunction As System.Windows.Forms.Button
    Friend WithEvents uteFunctionParameter As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboFunctionName As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents lblFunktionsParameter As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDokumentAblegen As System.Windows.Forms.Button
    Friend WithEvents uteDokumentAblegenName As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDokumentAblegenMaskId As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDokumentAblegenFile As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteDokumentAblegenParentOrdnerId As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
