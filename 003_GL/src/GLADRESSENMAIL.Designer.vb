<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENMAIL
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENMAIL))
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkGruppenGLADAP = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkGruppenGLADRES = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.utreeGruppen = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.utreeStatus = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uchkWORT_AP_EMAIL1 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_AP_EMAIL2 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_AP_ORT = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_AP_STRASSE = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_AP_VORNAME = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_AP_NAME1 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uchkWORT_BEMERKUNG = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_INTERNET = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_INTERN_EMAIL = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_E_MAIL1 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_ORT_PF = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_ORT = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_STRASSE = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_VORNAME = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_NAME2 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkWORT_NAME1 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkAlleFirmen = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uneKTO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uchkG = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkKA = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkDA = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkK = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkD = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteFS_ZeitraumBis = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteFS_ZeitraumVon = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugMail = New CYLARIA.ENTW.iBS.iBSuGrid()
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
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.cmnuPGM = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.uchkGruppenGLADAP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkGruppenGLADRES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utreeGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.utreeStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uchkWORT_AP_EMAIL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_AP_EMAIL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_AP_ORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_AP_STRASSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_AP_VORNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_AP_NAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uchkWORT_BEMERKUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_INTERNET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_INTERN_EMAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_E_MAIL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_ORT_PF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_ORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_STRASSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_VORNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_NAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkWORT_NAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.uchkAlleFirmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkKA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.udteFS_ZeitraumBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteFS_ZeitraumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.ugMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.cmnuPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.uchkGruppenGLADAP)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkGruppenGLADRES)
        Me.UltraTabPageControl8.Controls.Add(Me.utreeGruppen)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(1008, 529)
        '
        'uchkGruppenGLADAP
        '
        Me.uchkGruppenGLADAP.Checked = True
        Me.uchkGruppenGLADAP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkGruppenGLADAP.iBSMerkmal01 = Nothing
        Me.uchkGruppenGLADAP.iBSMerkmal02 = Nothing
        Me.uchkGruppenGLADAP.Location = New System.Drawing.Point(149, 3)
        Me.uchkGruppenGLADAP.Name = "uchkGruppenGLADAP"
        Me.uchkGruppenGLADAP.Size = New System.Drawing.Size(132, 20)
        Me.uchkGruppenGLADAP.TabIndex = 5
        Me.uchkGruppenGLADAP.Text = "Ansprechpartner"
        '
        'uchkGruppenGLADRES
        '
        Me.uchkGruppenGLADRES.Checked = True
        Me.uchkGruppenGLADRES.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkGruppenGLADRES.iBSMerkmal01 = Nothing
        Me.uchkGruppenGLADRES.iBSMerkmal02 = Nothing
        Me.uchkGruppenGLADRES.Location = New System.Drawing.Point(11, 3)
        Me.uchkGruppenGLADRES.Name = "uchkGruppenGLADRES"
        Me.uchkGruppenGLADRES.Size = New System.Drawing.Size(132, 20)
        Me.uchkGruppenGLADRES.TabIndex = 4
        Me.uchkGruppenGLADRES.Text = "Adressen"
        '
        'utreeGruppen
        '
        Me.utreeGruppen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.utreeGruppen.Location = New System.Drawing.Point(11, 29)
        Me.utreeGruppen.Name = "utreeGruppen"
        Me.utreeGruppen.Size = New System.Drawing.Size(988, 466)
        Me.utreeGruppen.TabIndex = 1
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.utreeStatus)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1008, 529)
        '
        'utreeStatus
        '
        Me.utreeStatus.Location = New System.Drawing.Point(11, 3)
        Me.utreeStatus.Name = "utreeStatus"
        Me.utreeStatus.Size = New System.Drawing.Size(500, 407)
        Me.utreeStatus.TabIndex = 6
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl10.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl10.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl10.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl10.Controls.Add(Me.uteWORT)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(1008, 529)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.uchkWORT_AP_EMAIL1)
        Me.GroupBox2.Controls.Add(Me.uchkWORT_AP_EMAIL2)
        Me.GroupBox2.Controls.Add(Me.uchkWORT_AP_ORT)
        Me.GroupBox2.Controls.Add(Me.uchkWORT_AP_STRASSE)
        Me.GroupBox2.Controls.Add(Me.uchkWORT_AP_VORNAME)
        Me.GroupBox2.Controls.Add(Me.uchkWORT_AP_NAME1)
        Me.GroupBox2.Location = New System.Drawing.Point(753, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(252, 452)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ansprechpartner"
        '
        'uchkWORT_AP_EMAIL1
        '
        Me.uchkWORT_AP_EMAIL1.iBSMerkmal01 = Nothing
        Me.uchkWORT_AP_EMAIL1.iBSMerkmal02 = Nothing
        Me.uchkWORT_AP_EMAIL1.Location = New System.Drawing.Point(23, 134)
        Me.uchkWORT_AP_EMAIL1.Name = "uchkWORT_AP_EMAIL1"
        Me.uchkWORT_AP_EMAIL1.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_AP_EMAIL1.TabIndex = 5
        Me.uchkWORT_AP_EMAIL1.Text = "Email 1"
        '
        'uchkWORT_AP_EMAIL2
        '
        Me.uchkWORT_AP_EMAIL2.iBSMerkmal01 = Nothing
        Me.uchkWORT_AP_EMAIL2.iBSMerkmal02 = Nothing
        Me.uchkWORT_AP_EMAIL2.Location = New System.Drawing.Point(23, 160)
        Me.uchkWORT_AP_EMAIL2.Name = "uchkWORT_AP_EMAIL2"
        Me.uchkWORT_AP_EMAIL2.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_AP_EMAIL2.TabIndex = 4
        Me.uchkWORT_AP_EMAIL2.Text = "Email 2"
        '
        'uchkWORT_AP_ORT
        '
        Me.uchkWORT_AP_ORT.iBSMerkmal01 = Nothing
        Me.uchkWORT_AP_ORT.iBSMerkmal02 = Nothing
        Me.uchkWORT_AP_ORT.Location = New System.Drawing.Point(23, 108)
        Me.uchkWORT_AP_ORT.Name = "uchkWORT_AP_ORT"
        Me.uchkWORT_AP_ORT.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_AP_ORT.TabIndex = 3
        Me.uchkWORT_AP_ORT.Text = "Ort (PLZ)"
        '
        'uchkWORT_AP_STRASSE
        '
        Me.uchkWORT_AP_STRASSE.iBSMerkmal01 = Nothing
        Me.uchkWORT_AP_STRASSE.iBSMerkmal02 = Nothing
        Me.uchkWORT_AP_STRASSE.Location = New System.Drawing.Point(23, 82)
        Me.uchkWORT_AP_STRASSE.Name = "uchkWORT_AP_STRASSE"
        Me.uchkWORT_AP_STRASSE.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_AP_STRASSE.TabIndex = 2
        Me.uchkWORT_AP_STRASSE.Text = "Straße"
        '
        'uchkWORT_AP_VORNAME
        '
        Me.uchkWORT_AP_VORNAME.iBSMerkmal01 = Nothing
        Me.uchkWORT_AP_VORNAME.iBSMerkmal02 = Nothing
        Me.uchkWORT_AP_VORNAME.Location = New System.Drawing.Point(23, 56)
        Me.uchkWORT_AP_VORNAME.Name = "uchkWORT_AP_VORNAME"
        Me.uchkWORT_AP_VORNAME.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_AP_VORNAME.TabIndex = 1
        Me.uchkWORT_AP_VORNAME.Text = "Vorname"
        '
        'uchkWORT_AP_NAME1
        '
        Me.uchkWORT_AP_NAME1.iBSMerkmal01 = Nothing
        Me.uchkWORT_AP_NAME1.iBSMerkmal02 = Nothing
        Me.uchkWORT_AP_NAME1.Location = New System.Drawing.Point(23, 30)
        Me.uchkWORT_AP_NAME1.Name = "uchkWORT_AP_NAME1"
        Me.uchkWORT_AP_NAME1.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_AP_NAME1.TabIndex = 0
        Me.uchkWORT_AP_NAME1.Text = "Name 1"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(752, 20)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(253, 13)
        Me.IBSLabel3.TabIndex = 8
        Me.IBSLabel3.Text = "suchen in folgenden Feldern nach aktiven Adressen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_BEMERKUNG)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_INTERNET)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_INTERN_EMAIL)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_E_MAIL1)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_ORT_PF)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_ORT)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_STRASSE)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_VORNAME)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_NAME2)
        Me.GroupBox1.Controls.Add(Me.uchkWORT_NAME1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(743, 452)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adressen"
        '
        'uchkWORT_BEMERKUNG
        '
        Appearance1.BackColor = System.Drawing.Color.Red
        Me.uchkWORT_BEMERKUNG.Appearance = Appearance1
        Me.uchkWORT_BEMERKUNG.BackColor = System.Drawing.Color.Red
        Me.uchkWORT_BEMERKUNG.BackColorInternal = System.Drawing.Color.Red
        Me.uchkWORT_BEMERKUNG.iBSMerkmal01 = Nothing
        Me.uchkWORT_BEMERKUNG.iBSMerkmal02 = Nothing
        Me.uchkWORT_BEMERKUNG.Location = New System.Drawing.Point(23, 289)
        Me.uchkWORT_BEMERKUNG.Name = "uchkWORT_BEMERKUNG"
        Me.uchkWORT_BEMERKUNG.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_BEMERKUNG.TabIndex = 9
        Me.uchkWORT_BEMERKUNG.Text = "Bemerkung"
        Me.uchkWORT_BEMERKUNG.Visible = False
        '
        'uchkWORT_INTERNET
        '
        Me.uchkWORT_INTERNET.iBSMerkmal01 = Nothing
        Me.uchkWORT_INTERNET.iBSMerkmal02 = Nothing
        Me.uchkWORT_INTERNET.Location = New System.Drawing.Point(23, 238)
        Me.uchkWORT_INTERNET.Name = "uchkWORT_INTERNET"
        Me.uchkWORT_INTERNET.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_INTERNET.TabIndex = 8
        Me.uchkWORT_INTERNET.Text = "Internet"
        '
        'uchkWORT_INTERN_EMAIL
        '
        Me.uchkWORT_INTERN_EMAIL.iBSMerkmal01 = Nothing
        Me.uchkWORT_INTERN_EMAIL.iBSMerkmal02 = Nothing
        Me.uchkWORT_INTERN_EMAIL.Location = New System.Drawing.Point(23, 212)
        Me.uchkWORT_INTERN_EMAIL.Name = "uchkWORT_INTERN_EMAIL"
        Me.uchkWORT_INTERN_EMAIL.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_INTERN_EMAIL.TabIndex = 7
        Me.uchkWORT_INTERN_EMAIL.Text = "Int. Email"
        '
        'uchkWORT_E_MAIL1
        '
        Me.uchkWORT_E_MAIL1.iBSMerkmal01 = Nothing
        Me.uchkWORT_E_MAIL1.iBSMerkmal02 = Nothing
        Me.uchkWORT_E_MAIL1.Location = New System.Drawing.Point(23, 186)
        Me.uchkWORT_E_MAIL1.Name = "uchkWORT_E_MAIL1"
        Me.uchkWORT_E_MAIL1.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_E_MAIL1.TabIndex = 6
        Me.uchkWORT_E_MAIL1.Text = "Email"
        '
        'uchkWORT_ORT_PF
        '
        Me.uchkWORT_ORT_PF.iBSMerkmal01 = Nothing
        Me.uchkWORT_ORT_PF.iBSMerkmal02 = Nothing
        Me.uchkWORT_ORT_PF.Location = New System.Drawing.Point(23, 160)
        Me.uchkWORT_ORT_PF.Name = "uchkWORT_ORT_PF"
        Me.uchkWORT_ORT_PF.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_ORT_PF.TabIndex = 5
        Me.uchkWORT_ORT_PF.Text = "Ort (Postfach)"
        '
        'uchkWORT_ORT
        '
        Me.uchkWORT_ORT.iBSMerkmal01 = Nothing
        Me.uchkWORT_ORT.iBSMerkmal02 = Nothing
        Me.uchkWORT_ORT.Location = New System.Drawing.Point(23, 134)
        Me.uchkWORT_ORT.Name = "uchkWORT_ORT"
        Me.uchkWORT_ORT.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_ORT.TabIndex = 4
        Me.uchkWORT_ORT.Text = "Ort (PLZ)"
        '
        'uchkWORT_STRASSE
        '
        Me.uchkWORT_STRASSE.iBSMerkmal01 = Nothing
        Me.uchkWORT_STRASSE.iBSMerkmal02 = Nothing
        Me.uchkWORT_STRASSE.Location = New System.Drawing.Point(23, 108)
        Me.uchkWORT_STRASSE.Name = "uchkWORT_STRASSE"
        Me.uchkWORT_STRASSE.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_STRASSE.TabIndex = 3
        Me.uchkWORT_STRASSE.Text = "Straße"
        '
        'uchkWORT_VORNAME
        '
        Me.uchkWORT_VORNAME.iBSMerkmal01 = Nothing
        Me.uchkWORT_VORNAME.iBSMerkmal02 = Nothing
        Me.uchkWORT_VORNAME.Location = New System.Drawing.Point(23, 82)
        Me.uchkWORT_VORNAME.Name = "uchkWORT_VORNAME"
        Me.uchkWORT_VORNAME.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_VORNAME.TabIndex = 2
        Me.uchkWORT_VORNAME.Text = "Vorname"
        '
        'uchkWORT_NAME2
        '
        Me.uchkWORT_NAME2.iBSMerkmal01 = Nothing
        Me.uchkWORT_NAME2.iBSMerkmal02 = Nothing
        Me.uchkWORT_NAME2.Location = New System.Drawing.Point(23, 56)
        Me.uchkWORT_NAME2.Name = "uchkWORT_NAME2"
        Me.uchkWORT_NAME2.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_NAME2.TabIndex = 1
        Me.uchkWORT_NAME2.Text = "Name 2"
        '
        'uchkWORT_NAME1
        '
        Me.uchkWORT_NAME1.iBSMerkmal01 = Nothing
        Me.uchkWORT_NAME1.iBSMerkmal02 = Nothing
        Me.uchkWORT_NAME1.Location = New System.Drawing.Point(23, 30)
        Me.uchkWORT_NAME1.Name = "uchkWORT_NAME1"
        Me.uchkWORT_NAME1.Size = New System.Drawing.Size(97, 20)
        Me.uchkWORT_NAME1.TabIndex = 0
        Me.uchkWORT_NAME1.Text = "Name 1"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(11, 20)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(30, 13)
        Me.IBSLabel2.TabIndex = 6
        Me.IBSLabel2.Text = "Wort"
        '
        'uteWORT
        '
        Me.uteWORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteWORT.iBSAutoSelect = True
        Me.uteWORT.iBSFNr = 0
        Me.uteWORT.iBSMerkmal01 = Nothing
        Me.uteWORT.iBSMerkmal02 = Nothing
        Me.uteWORT.iBSPruefStatus = Nothing
        Me.uteWORT.iBSSMOD_ok = False
        Me.uteWORT.Location = New System.Drawing.Point(47, 16)
        Me.uteWORT.Name = "uteWORT"
        Me.uteWORT.Size = New System.Drawing.Size(699, 21)
        Me.uteWORT.TabIndex = 0
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.uchkAlleFirmen)
        Me.UltraTabPageControl9.Controls.Add(Me.uneKTO)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkG)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkKA)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkDA)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkK)
        Me.UltraTabPageControl9.Controls.Add(Me.uchkD)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(1008, 529)
        '
        'uchkAlleFirmen
        '
        Me.uchkAlleFirmen.iBSMerkmal01 = Nothing
        Me.uchkAlleFirmen.iBSMerkmal02 = Nothing
        Me.uchkAlleFirmen.Location = New System.Drawing.Point(35, 26)
        Me.uchkAlleFirmen.Name = "uchkAlleFirmen"
        Me.uchkAlleFirmen.Size = New System.Drawing.Size(151, 20)
        Me.uchkAlleFirmen.TabIndex = 12
        Me.uchkAlleFirmen.Text = "in allen Firmen suchen"
        '
        'uneKTO
        '
        Me.uneKTO.FormatString = "#########0"
        Me.uneKTO.iBSAutoSelect = True
        Me.uneKTO.iBSFNr = 0
        Me.uneKTO.iBSMerkmal01 = Nothing
        Me.uneKTO.iBSMerkmal02 = Nothing
        Me.uneKTO.iBSPruefStatus = Nothing
        Me.uneKTO.iBSSMOD_ok = False
        Me.uneKTO.Location = New System.Drawing.Point(73, 262)
        Me.uneKTO.MaskInput = "nnnnnnnnnn"
        Me.uneKTO.Name = "uneKTO"
        Me.uneKTO.Nullable = True
        Me.uneKTO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO.Size = New System.Drawing.Size(100, 21)
        Me.uneKTO.TabIndex = 11
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(32, 266)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel1.TabIndex = 10
        Me.IBSLabel1.Text = "Konto"
        '
        'uchkG
        '
        Me.uchkG.iBSMerkmal01 = Nothing
        Me.uchkG.iBSMerkmal02 = Nothing
        Me.uchkG.Location = New System.Drawing.Point(35, 202)
        Me.uchkG.Name = "uchkG"
        Me.uchkG.Size = New System.Drawing.Size(151, 20)
        Me.uchkG.TabIndex = 9
        Me.uchkG.Text = "GKK"
        '
        'uchkKA
        '
        Me.uchkKA.iBSMerkmal01 = Nothing
        Me.uchkKA.iBSMerkmal02 = Nothing
        Me.uchkKA.Location = New System.Drawing.Point(35, 163)
        Me.uchkKA.Name = "uchkKA"
        Me.uchkKA.Size = New System.Drawing.Size(151, 20)
        Me.uchkKA.TabIndex = 8
        Me.uchkKA.Text = "Kreditoren Anzahlung"
        '
        'uchkDA
        '
        Me.uchkDA.iBSMerkmal01 = Nothing
        Me.uchkDA.iBSMerkmal02 = Nothing
        Me.uchkDA.Location = New System.Drawing.Point(35, 102)
        Me.uchkDA.Name = "uchkDA"
        Me.uchkDA.Size = New System.Drawing.Size(151, 20)
        Me.uchkDA.TabIndex = 7
        Me.uchkDA.Text = "Debitoren Anzahlung"
        '
        'uchkK
        '
        Me.uchkK.iBSMerkmal01 = Nothing
        Me.uchkK.iBSMerkmal02 = Nothing
        Me.uchkK.Location = New System.Drawing.Point(35, 137)
        Me.uchkK.Name = "uchkK"
        Me.uchkK.Size = New System.Drawing.Size(151, 20)
        Me.uchkK.TabIndex = 6
        Me.uchkK.Text = "Kreditoren"
        '
        'uchkD
        '
        Me.uchkD.iBSMerkmal01 = Nothing
        Me.uchkD.iBSMerkmal02 = Nothing
        Me.uchkD.Location = New System.Drawing.Point(35, 76)
        Me.uchkD.Name = "uchkD"
        Me.uchkD.Size = New System.Drawing.Size(151, 20)
        Me.uchkD.TabIndex = 5
        Me.uchkD.Text = "Debitoren"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel7)
        Me.UltraTabPageControl11.Controls.Add(Me.udteFS_ZeitraumBis)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel6)
        Me.UltraTabPageControl11.Controls.Add(Me.udteFS_ZeitraumVon)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel5)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(1008, 529)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(290, 51)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(29, 13)
        Me.IBSLabel7.TabIndex = 11
        Me.IBSLabel7.Text = "liegt."
        '
        'udteFS_ZeitraumBis
        '
        Me.udteFS_ZeitraumBis.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteFS_ZeitraumBis.FormatString = "dd.MM.yyyy"
        Me.udteFS_ZeitraumBis.iBSAutoSelect = True
        Me.udteFS_ZeitraumBis.iBSFNr = 0
        Me.udteFS_ZeitraumBis.iBSMerkmal01 = Nothing
        Me.udteFS_ZeitraumBis.iBSMerkmal02 = Nothing
        Me.udteFS_ZeitraumBis.iBSPruefStatus = Nothing
        Me.udteFS_ZeitraumBis.iBSSMOD_ok = False
        Me.udteFS_ZeitraumBis.Location = New System.Drawing.Point(191, 47)
        Me.udteFS_ZeitraumBis.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteFS_ZeitraumBis.Name = "udteFS_ZeitraumBis"
        Me.udteFS_ZeitraumBis.Size = New System.Drawing.Size(93, 21)
        Me.udteFS_ZeitraumBis.TabIndex = 1
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(165, 51)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel6.TabIndex = 9
        Me.IBSLabel6.Text = "bis"
        '
        'udteFS_ZeitraumVon
        '
        Me.udteFS_ZeitraumVon.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteFS_ZeitraumVon.FormatString = "dd.MM.yyyy"
        Me.udteFS_ZeitraumVon.iBSAutoSelect = True
        Me.udteFS_ZeitraumVon.iBSFNr = 0
        Me.udteFS_ZeitraumVon.iBSMerkmal01 = Nothing
        Me.udteFS_ZeitraumVon.iBSMerkmal02 = Nothing
        Me.udteFS_ZeitraumVon.iBSPruefStatus = Nothing
        Me.udteFS_ZeitraumVon.iBSSMOD_ok = False
        Me.udteFS_ZeitraumVon.Location = New System.Drawing.Point(66, 47)
        Me.udteFS_ZeitraumVon.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteFS_ZeitraumVon.Name = "udteFS_ZeitraumVon"
        Me.udteFS_ZeitraumVon.Size = New System.Drawing.Size(93, 21)
        Me.udteFS_ZeitraumVon.TabIndex = 0
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(35, 51)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(25, 13)
        Me.IBSLabel5.TabIndex = 7
        Me.IBSLabel5.Text = "von"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(11, 18)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(334, 13)
        Me.IBSLabel4.TabIndex = 6
        Me.IBSLabel4.Text = "Suche alle Adressen, deren Ende der letzten Freimeldung im Zeitraum"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Enabled = False
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(1008, 529)
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.ugMail)
        Me.UltraTabPageControl13.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl13.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(1008, 529)
        '
        'ugMail
        '
        Me.ugMail.ContextMenuStrip = Me.cmnuPGM
        Me.ugMail.DisplayLayout.MaxColScrollRegions = 1
        Me.ugMail.DisplayLayout.MaxRowScrollRegions = 1
        Me.ugMail.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ugMail.DisplayLayout.Override.CellPadding = 0
        Me.ugMail.iBSHilfe_Einsprung = Nothing
        Me.ugMail.iBSLayoutVerwalten = True
        Me.ugMail.iBSMerkmal01 = Nothing
        Me.ugMail.iBSMerkmal02 = Nothing
        Me.ugMail.Location = New System.Drawing.Point(8, 8)
        Me.ugMail.Name = "ugMail"
        Me.ugMail.Size = New System.Drawing.Size(991, 489)
        Me.ugMail.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(924, 503)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Suchen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(843, 503)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 3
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
        'utcPGM
        '
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl9)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl10)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl11)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl12)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl13)
        Me.utcPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcPGM.Location = New System.Drawing.Point(0, 0)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(1012, 555)
        Me.utcPGM.TabIndex = 6
        UltraTab1.Key = "GRUPPEN"
        UltraTab1.TabPage = Me.UltraTabPageControl8
        UltraTab1.Text = "nach Gruppen"
        UltraTab4.Key = "STATUS"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "nach Status"
        UltraTab4.Visible = False
        UltraTab5.Key = "WORT"
        UltraTab5.TabPage = Me.UltraTabPageControl10
        UltraTab5.Text = "nach einem Wort"
        UltraTab5.Visible = False
        UltraTab6.Key = "FIBU"
        UltraTab6.TabPage = Me.UltraTabPageControl9
        UltraTab6.Text = "Finanzbuchhaltung"
        UltraTab6.Visible = False
        UltraTab7.Key = "FS"
        UltraTab7.TabPage = Me.UltraTabPageControl11
        UltraTab7.Text = "Freistellung"
        UltraTab7.Visible = False
        UltraTab8.FixedWidth = 30
        UltraTab8.Key = "LEER1"
        UltraTab8.TabPage = Me.UltraTabPageControl12
        UltraTab9.Key = "MAIL"
        UltraTab9.TabPage = Me.UltraTabPageControl13
        UltraTab9.Text = "Gefundene Adressen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnOK)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1008, 529)
        '
        'cmnuPGM
        '
        Me.cmnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiExcel})
        Me.cmnuPGM.Name = "cmnuPGM"
        Me.cmnuPGM.Size = New System.Drawing.Size(219, 26)
        '
        'tsmiExcel
        '
        Me.tsmiExcel.Name = "tsmiExcel"
        Me.tsmiExcel.Size = New System.Drawing.Size(218, 22)
        Me.tsmiExcel.Text = "Daten nach Excel ausgeben"
        '
        'GLADRESSENMAIL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 581)
        Me.Controls.Add(Me.utcPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENMAIL"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Suche"
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.uchkGruppenGLADAP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkGruppenGLADRES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utreeGruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.utreeStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.uchkWORT_AP_EMAIL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_AP_EMAIL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_AP_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_AP_STRASSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_AP_VORNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_AP_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uchkWORT_BEMERKUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_INTERNET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_INTERN_EMAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_E_MAIL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_ORT_PF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_STRASSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_VORNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_NAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkWORT_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteWORT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.uchkAlleFirmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkKA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.udteFS_ZeitraumBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteFS_ZeitraumVon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        CType(Me.ugMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.cmnuPGM.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents utreeGruppen As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utreeStatus As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents UltraTabPageControl9 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uchkKA As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkDA As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkK As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkD As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkG As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uneKTO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uchkAlleFirmen As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uchkWORT_NAME1 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_ORT As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_STRASSE As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_VORNAME As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_NAME2 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_ORT_PF As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uchkWORT_AP_ORT As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_AP_STRASSE As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_AP_VORNAME As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_AP_NAME1 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_INTERNET As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_INTERN_EMAIL As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_E_MAIL1 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_AP_EMAIL1 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_AP_EMAIL2 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkWORT_BEMERKUNG As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteFS_ZeitraumVon As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteFS_ZeitraumBis As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uchkGruppenGLADAP As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkGruppenGLADRES As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugMail As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents cmnuPGM As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
End Class
