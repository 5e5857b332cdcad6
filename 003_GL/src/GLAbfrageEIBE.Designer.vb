<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLAbfrageEIBE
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugBisher = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utegewerk = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteortbl = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utegedatle = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utekz = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utepfle = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteortle = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteplzle = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utevornamele = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utestrle = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utenachnamele = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteplzpf = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteplzgk = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteort = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteplz = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utevorname = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utestr = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utenachname = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteanr = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utegedat = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utegbdat = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utestnr = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utesinr = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteabfrage_nr = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utefehler_text = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utefehler_code = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugEIBE = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.ugBisher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.utegewerk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteortbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utegedatle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utekz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.utepfle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteortle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteplzle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utevornamele, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utestrle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utenachnamele, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uteplzpf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteplzgk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteplz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utevorname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utestr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utenachname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteanr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utegedat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utegbdat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utestnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utesinr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteabfrage_nr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utefehler_text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utefehler_code, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.ugEIBE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.ugBisher)
        Me.UltraTabPageControl3.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(678, 645)
        '
        'ugBisher
        '
        Me.ugBisher.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugBisher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.TextVAlignAsString = "Middle"
        Me.ugBisher.DisplayLayout.Override.CellAppearance = Appearance1
        Me.ugBisher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugBisher.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugBisher.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugBisher.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugBisher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugBisher.Location = New System.Drawing.Point(2, 3)
        Me.ugBisher.Name = "ugBisher"
        Me.ugBisher.Size = New System.Drawing.Size(673, 610)
        Me.ugBisher.TabIndex = 4
        Me.ugBisher.TabStop = False
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(564, 619)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(86, 23)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.utegedat)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel7)
        Me.UltraTabPageControl1.Controls.Add(Me.utegbdat)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel6)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel5)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.utestnr)
        Me.UltraTabPageControl1.Controls.Add(Me.utesinr)
        Me.UltraTabPageControl1.Controls.Add(Me.uteabfrage_nr)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.utefehler_text)
        Me.UltraTabPageControl1.Controls.Add(Me.utefehler_code)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(678, 645)
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.IBSLabel14)
        Me.GroupBox3.Controls.Add(Me.IBSLabel13)
        Me.GroupBox3.Controls.Add(Me.utegewerk)
        Me.GroupBox3.Controls.Add(Me.uteortbl)
        Me.GroupBox3.Controls.Add(Me.utegedatle)
        Me.GroupBox3.Controls.Add(Me.IBSLabel12)
        Me.GroupBox3.Controls.Add(Me.IBSLabel11)
        Me.GroupBox3.Controls.Add(Me.utekz)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 512)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(672, 101)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Freistellungsbescheinigung auf ein bestimmtes Gewerk"
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(1, 73)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel14.TabIndex = 24
        Me.IBSLabel14.Text = "Gewerk"
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(1, 46)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(21, 13)
        Me.IBSLabel13.TabIndex = 23
        Me.IBSLabel13.Text = "Ort"
        '
        'utegewerk
        '
        Me.utegewerk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utegewerk.iBSAutoSelect = False
        Me.utegewerk.iBSFNr = 0
        Me.utegewerk.iBSMerkmal01 = Nothing
        Me.utegewerk.iBSMerkmal02 = Nothing
        Me.utegewerk.iBSPruefStatus = Nothing
        Me.utegewerk.iBSSMOD_ok = False
        Me.utegewerk.Location = New System.Drawing.Point(112, 73)
        Me.utegewerk.Name = "utegewerk"
        Me.utegewerk.ReadOnly = True
        Me.utegewerk.Size = New System.Drawing.Size(554, 21)
        Me.utegewerk.TabIndex = 22
        Me.utegewerk.TabStop = False
        '
        'uteortbl
        '
        Me.uteortbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteortbl.iBSAutoSelect = False
        Me.uteortbl.iBSFNr = 0
        Me.uteortbl.iBSMerkmal01 = Nothing
        Me.uteortbl.iBSMerkmal02 = Nothing
        Me.uteortbl.iBSPruefStatus = Nothing
        Me.uteortbl.iBSSMOD_ok = False
        Me.uteortbl.Location = New System.Drawing.Point(112, 46)
        Me.uteortbl.Name = "uteortbl"
        Me.uteortbl.ReadOnly = True
        Me.uteortbl.Size = New System.Drawing.Size(554, 21)
        Me.uteortbl.TabIndex = 21
        Me.uteortbl.TabStop = False
        '
        'utegedatle
        '
        Me.utegedatle.iBSAutoSelect = False
        Me.utegedatle.iBSFNr = 0
        Me.utegedatle.iBSMerkmal01 = Nothing
        Me.utegedatle.iBSMerkmal02 = Nothing
        Me.utegedatle.iBSPruefStatus = Nothing
        Me.utegedatle.iBSSMOD_ok = False
        Me.utegedatle.Location = New System.Drawing.Point(191, 19)
        Me.utegedatle.Name = "utegedatle"
        Me.utegedatle.ReadOnly = True
        Me.utegedatle.Size = New System.Drawing.Size(97, 21)
        Me.utegedatle.TabIndex = 19
        Me.utegedatle.TabStop = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(153, 23)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel12.TabIndex = 18
        Me.IBSLabel12.Text = "Ende"
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(1, 23)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(69, 13)
        Me.IBSLabel11.TabIndex = 14
        Me.IBSLabel11.Text = "Kennzeichen"
        '
        'utekz
        '
        Appearance2.TextHAlignAsString = "Center"
        Me.utekz.Appearance = Appearance2
        Me.utekz.iBSAutoSelect = False
        Me.utekz.iBSFNr = 0
        Me.utekz.iBSMerkmal01 = Nothing
        Me.utekz.iBSMerkmal02 = Nothing
        Me.utekz.iBSPruefStatus = Nothing
        Me.utekz.iBSSMOD_ok = False
        Me.utekz.Location = New System.Drawing.Point(112, 19)
        Me.utekz.Name = "utekz"
        Me.utekz.ReadOnly = True
        Me.utekz.Size = New System.Drawing.Size(35, 21)
        Me.utekz.TabIndex = 6
        Me.utekz.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.IBSLabel10)
        Me.GroupBox2.Controls.Add(Me.utepfle)
        Me.GroupBox2.Controls.Add(Me.uteortle)
        Me.GroupBox2.Controls.Add(Me.uteplzle)
        Me.GroupBox2.Controls.Add(Me.utevornamele)
        Me.GroupBox2.Controls.Add(Me.utestrle)
        Me.GroupBox2.Controls.Add(Me.utenachnamele)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 346)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(672, 160)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Adresse des Leistungsempfängers (falls die Feistellungsbescheinigung auf eine bes" & _
            "timmt Leistung beschränkt ist)"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(0, 131)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(89, 13)
        Me.IBSLabel10.TabIndex = 24
        Me.IBSLabel10.Text = "Postfachanschrift"
        '
        'utepfle
        '
        Me.utepfle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utepfle.iBSAutoSelect = False
        Me.utepfle.iBSFNr = 0
        Me.utepfle.iBSMerkmal01 = Nothing
        Me.utepfle.iBSMerkmal02 = Nothing
        Me.utepfle.iBSPruefStatus = Nothing
        Me.utepfle.iBSSMOD_ok = False
        Me.utepfle.Location = New System.Drawing.Point(112, 127)
        Me.utepfle.Name = "utepfle"
        Me.utepfle.ReadOnly = True
        Me.utepfle.Size = New System.Drawing.Size(554, 21)
        Me.utepfle.TabIndex = 23
        Me.utepfle.TabStop = False
        '
        'uteortle
        '
        Me.uteortle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteortle.iBSAutoSelect = False
        Me.uteortle.iBSFNr = 0
        Me.uteortle.iBSMerkmal01 = Nothing
        Me.uteortle.iBSMerkmal02 = Nothing
        Me.uteortle.iBSPruefStatus = Nothing
        Me.uteortle.iBSSMOD_ok = False
        Me.uteortle.Location = New System.Drawing.Point(112, 100)
        Me.uteortle.Name = "uteortle"
        Me.uteortle.ReadOnly = True
        Me.uteortle.Size = New System.Drawing.Size(554, 21)
        Me.uteortle.TabIndex = 22
        Me.uteortle.TabStop = False
        '
        'uteplzle
        '
        Me.uteplzle.iBSAutoSelect = False
        Me.uteplzle.iBSFNr = 0
        Me.uteplzle.iBSMerkmal01 = Nothing
        Me.uteplzle.iBSMerkmal02 = Nothing
        Me.uteplzle.iBSPruefStatus = Nothing
        Me.uteplzle.iBSSMOD_ok = False
        Me.uteplzle.Location = New System.Drawing.Point(2, 100)
        Me.uteplzle.Name = "uteplzle"
        Me.uteplzle.ReadOnly = True
        Me.uteplzle.Size = New System.Drawing.Size(104, 21)
        Me.uteplzle.TabIndex = 21
        Me.uteplzle.TabStop = False
        '
        'utevornamele
        '
        Me.utevornamele.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utevornamele.iBSAutoSelect = False
        Me.utevornamele.iBSFNr = 0
        Me.utevornamele.iBSMerkmal01 = Nothing
        Me.utevornamele.iBSMerkmal02 = Nothing
        Me.utevornamele.iBSPruefStatus = Nothing
        Me.utevornamele.iBSSMOD_ok = False
        Me.utevornamele.Location = New System.Drawing.Point(112, 46)
        Me.utevornamele.Name = "utevornamele"
        Me.utevornamele.ReadOnly = True
        Me.utevornamele.Size = New System.Drawing.Size(554, 21)
        Me.utevornamele.TabIndex = 20
        Me.utevornamele.TabStop = False
        '
        'utestrle
        '
        Me.utestrle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utestrle.iBSAutoSelect = False
        Me.utestrle.iBSFNr = 0
        Me.utestrle.iBSMerkmal01 = Nothing
        Me.utestrle.iBSMerkmal02 = Nothing
        Me.utestrle.iBSPruefStatus = Nothing
        Me.utestrle.iBSSMOD_ok = False
        Me.utestrle.Location = New System.Drawing.Point(112, 73)
        Me.utestrle.Name = "utestrle"
        Me.utestrle.ReadOnly = True
        Me.utestrle.Size = New System.Drawing.Size(554, 21)
        Me.utestrle.TabIndex = 19
        Me.utestrle.TabStop = False
        '
        'utenachnamele
        '
        Me.utenachnamele.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utenachnamele.iBSAutoSelect = False
        Me.utenachnamele.iBSFNr = 0
        Me.utenachnamele.iBSMerkmal01 = Nothing
        Me.utenachnamele.iBSMerkmal02 = Nothing
        Me.utenachnamele.iBSPruefStatus = Nothing
        Me.utenachnamele.iBSSMOD_ok = False
        Me.utenachnamele.Location = New System.Drawing.Point(112, 19)
        Me.utenachnamele.Name = "utenachnamele"
        Me.utenachnamele.ReadOnly = True
        Me.utenachnamele.Size = New System.Drawing.Size(554, 21)
        Me.utenachnamele.TabIndex = 18
        Me.utenachnamele.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.IBSLabel9)
        Me.GroupBox1.Controls.Add(Me.IBSLabel8)
        Me.GroupBox1.Controls.Add(Me.uteplzpf)
        Me.GroupBox1.Controls.Add(Me.uteplzgk)
        Me.GroupBox1.Controls.Add(Me.uteort)
        Me.GroupBox1.Controls.Add(Me.uteplz)
        Me.GroupBox1.Controls.Add(Me.utevorname)
        Me.GroupBox1.Controls.Add(Me.utestr)
        Me.GroupBox1.Controls.Add(Me.utenachname)
        Me.GroupBox1.Controls.Add(Me.uteanr)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 156)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(673, 184)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Name und die Anschrift des Inhabers der Freistellungsbescheinigung"
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(1, 158)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(106, 13)
        Me.IBSLabel9.TabIndex = 19
        Me.IBSLabel9.Text = "Großkundenanschrift"
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(1, 131)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(89, 13)
        Me.IBSLabel8.TabIndex = 18
        Me.IBSLabel8.Text = "Postfachanschrift"
        '
        'uteplzpf
        '
        Me.uteplzpf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteplzpf.iBSAutoSelect = False
        Me.uteplzpf.iBSFNr = 0
        Me.uteplzpf.iBSMerkmal01 = Nothing
        Me.uteplzpf.iBSMerkmal02 = Nothing
        Me.uteplzpf.iBSPruefStatus = Nothing
        Me.uteplzpf.iBSSMOD_ok = False
        Me.uteplzpf.Location = New System.Drawing.Point(113, 127)
        Me.uteplzpf.Name = "uteplzpf"
        Me.uteplzpf.ReadOnly = True
        Me.uteplzpf.Size = New System.Drawing.Size(554, 21)
        Me.uteplzpf.TabIndex = 17
        Me.uteplzpf.TabStop = False
        '
        'uteplzgk
        '
        Me.uteplzgk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteplzgk.iBSAutoSelect = False
        Me.uteplzgk.iBSFNr = 0
        Me.uteplzgk.iBSMerkmal01 = Nothing
        Me.uteplzgk.iBSMerkmal02 = Nothing
        Me.uteplzgk.iBSPruefStatus = Nothing
        Me.uteplzgk.iBSSMOD_ok = False
        Me.uteplzgk.Location = New System.Drawing.Point(113, 154)
        Me.uteplzgk.Name = "uteplzgk"
        Me.uteplzgk.ReadOnly = True
        Me.uteplzgk.Size = New System.Drawing.Size(554, 21)
        Me.uteplzgk.TabIndex = 16
        Me.uteplzgk.TabStop = False
        '
        'uteort
        '
        Me.uteort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteort.iBSAutoSelect = False
        Me.uteort.iBSFNr = 0
        Me.uteort.iBSMerkmal01 = Nothing
        Me.uteort.iBSMerkmal02 = Nothing
        Me.uteort.iBSPruefStatus = Nothing
        Me.uteort.iBSSMOD_ok = False
        Me.uteort.Location = New System.Drawing.Point(113, 100)
        Me.uteort.Name = "uteort"
        Me.uteort.ReadOnly = True
        Me.uteort.Size = New System.Drawing.Size(554, 21)
        Me.uteort.TabIndex = 15
        Me.uteort.TabStop = False
        '
        'uteplz
        '
        Me.uteplz.iBSAutoSelect = False
        Me.uteplz.iBSFNr = 0
        Me.uteplz.iBSMerkmal01 = Nothing
        Me.uteplz.iBSMerkmal02 = Nothing
        Me.uteplz.iBSPruefStatus = Nothing
        Me.uteplz.iBSSMOD_ok = False
        Me.uteplz.Location = New System.Drawing.Point(3, 100)
        Me.uteplz.Name = "uteplz"
        Me.uteplz.ReadOnly = True
        Me.uteplz.Size = New System.Drawing.Size(104, 21)
        Me.uteplz.TabIndex = 14
        Me.uteplz.TabStop = False
        '
        'utevorname
        '
        Me.utevorname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utevorname.iBSAutoSelect = False
        Me.utevorname.iBSFNr = 0
        Me.utevorname.iBSMerkmal01 = Nothing
        Me.utevorname.iBSMerkmal02 = Nothing
        Me.utevorname.iBSPruefStatus = Nothing
        Me.utevorname.iBSSMOD_ok = False
        Me.utevorname.Location = New System.Drawing.Point(113, 46)
        Me.utevorname.Name = "utevorname"
        Me.utevorname.ReadOnly = True
        Me.utevorname.Size = New System.Drawing.Size(554, 21)
        Me.utevorname.TabIndex = 13
        Me.utevorname.TabStop = False
        '
        'utestr
        '
        Me.utestr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utestr.iBSAutoSelect = False
        Me.utestr.iBSFNr = 0
        Me.utestr.iBSMerkmal01 = Nothing
        Me.utestr.iBSMerkmal02 = Nothing
        Me.utestr.iBSPruefStatus = Nothing
        Me.utestr.iBSSMOD_ok = False
        Me.utestr.Location = New System.Drawing.Point(113, 73)
        Me.utestr.Name = "utestr"
        Me.utestr.ReadOnly = True
        Me.utestr.Size = New System.Drawing.Size(554, 21)
        Me.utestr.TabIndex = 12
        Me.utestr.TabStop = False
        '
        'utenachname
        '
        Me.utenachname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utenachname.iBSAutoSelect = False
        Me.utenachname.iBSFNr = 0
        Me.utenachname.iBSMerkmal01 = Nothing
        Me.utenachname.iBSMerkmal02 = Nothing
        Me.utenachname.iBSPruefStatus = Nothing
        Me.utenachname.iBSSMOD_ok = False
        Me.utenachname.Location = New System.Drawing.Point(113, 19)
        Me.utenachname.Name = "utenachname"
        Me.utenachname.ReadOnly = True
        Me.utenachname.Size = New System.Drawing.Size(554, 21)
        Me.utenachname.TabIndex = 11
        Me.utenachname.TabStop = False
        '
        'uteanr
        '
        Me.uteanr.iBSAutoSelect = False
        Me.uteanr.iBSFNr = 0
        Me.uteanr.iBSMerkmal01 = Nothing
        Me.uteanr.iBSMerkmal02 = Nothing
        Me.uteanr.iBSPruefStatus = Nothing
        Me.uteanr.iBSSMOD_ok = False
        Me.uteanr.Location = New System.Drawing.Point(3, 19)
        Me.uteanr.Name = "uteanr"
        Me.uteanr.ReadOnly = True
        Me.uteanr.Size = New System.Drawing.Size(104, 21)
        Me.uteanr.TabIndex = 10
        Me.uteanr.TabStop = False
        '
        'utegedat
        '
        Me.utegedat.iBSAutoSelect = False
        Me.utegedat.iBSFNr = 0
        Me.utegedat.iBSMerkmal01 = Nothing
        Me.utegedat.iBSMerkmal02 = Nothing
        Me.utegedat.iBSPruefStatus = Nothing
        Me.utegedat.iBSSMOD_ok = False
        Me.utegedat.Location = New System.Drawing.Point(330, 120)
        Me.utegedat.Name = "utegedat"
        Me.utegedat.ReadOnly = True
        Me.utegedat.Size = New System.Drawing.Size(97, 21)
        Me.utegedat.TabIndex = 17
        Me.utegedat.TabStop = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(292, 124)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel7.TabIndex = 16
        Me.IBSLabel7.Text = "Ende"
        '
        'utegbdat
        '
        Me.utegbdat.iBSAutoSelect = False
        Me.utegbdat.iBSFNr = 0
        Me.utegbdat.iBSMerkmal01 = Nothing
        Me.utegbdat.iBSMerkmal02 = Nothing
        Me.utegbdat.iBSPruefStatus = Nothing
        Me.utegbdat.iBSSMOD_ok = False
        Me.utegbdat.Location = New System.Drawing.Point(189, 120)
        Me.utegbdat.Name = "utegbdat"
        Me.utegbdat.ReadOnly = True
        Me.utegbdat.Size = New System.Drawing.Size(97, 21)
        Me.utegbdat.TabIndex = 15
        Me.utegbdat.TabStop = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(143, 124)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(40, 13)
        Me.IBSLabel6.TabIndex = 14
        Me.IBSLabel6.Text = "Beginn"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(2, 124)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel5.TabIndex = 13
        Me.IBSLabel5.Text = "Gültigkeit"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(3, 70)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(75, 13)
        Me.IBSLabel4.TabIndex = 12
        Me.IBSLabel4.Text = "Steuernummer"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(3, 97)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(96, 13)
        Me.IBSLabel3.TabIndex = 11
        Me.IBSLabel3.Text = "Sicherheitsnummer"
        '
        'utestnr
        '
        Me.utestnr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utestnr.iBSAutoSelect = False
        Me.utestnr.iBSFNr = 0
        Me.utestnr.iBSMerkmal01 = Nothing
        Me.utestnr.iBSMerkmal02 = Nothing
        Me.utestnr.iBSPruefStatus = Nothing
        Me.utestnr.iBSSMOD_ok = False
        Me.utestnr.Location = New System.Drawing.Point(146, 66)
        Me.utestnr.Name = "utestnr"
        Me.utestnr.ReadOnly = True
        Me.utestnr.Size = New System.Drawing.Size(368, 21)
        Me.utestnr.TabIndex = 10
        Me.utestnr.TabStop = False
        '
        'utesinr
        '
        Me.utesinr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utesinr.iBSAutoSelect = False
        Me.utesinr.iBSFNr = 0
        Me.utesinr.iBSMerkmal01 = Nothing
        Me.utesinr.iBSMerkmal02 = Nothing
        Me.utesinr.iBSPruefStatus = Nothing
        Me.utesinr.iBSSMOD_ok = False
        Me.utesinr.Location = New System.Drawing.Point(146, 93)
        Me.utesinr.Name = "utesinr"
        Me.utesinr.ReadOnly = True
        Me.utesinr.Size = New System.Drawing.Size(368, 21)
        Me.utesinr.TabIndex = 9
        Me.utesinr.TabStop = False
        '
        'uteabfrage_nr
        '
        Me.uteabfrage_nr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteabfrage_nr.iBSAutoSelect = False
        Me.uteabfrage_nr.iBSFNr = 0
        Me.uteabfrage_nr.iBSMerkmal01 = Nothing
        Me.uteabfrage_nr.iBSMerkmal02 = Nothing
        Me.uteabfrage_nr.iBSPruefStatus = Nothing
        Me.uteabfrage_nr.iBSSMOD_ok = False
        Me.uteabfrage_nr.Location = New System.Drawing.Point(146, 39)
        Me.uteabfrage_nr.Name = "uteabfrage_nr"
        Me.uteabfrage_nr.ReadOnly = True
        Me.uteabfrage_nr.Size = New System.Drawing.Size(368, 21)
        Me.uteabfrage_nr.TabIndex = 8
        Me.uteabfrage_nr.TabStop = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(2, 43)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(61, 13)
        Me.IBSLabel2.TabIndex = 7
        Me.IBSLabel2.Text = "Abfrage-Nr."
        '
        'utefehler_text
        '
        Me.utefehler_text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utefehler_text.iBSAutoSelect = False
        Me.utefehler_text.iBSFNr = 0
        Me.utefehler_text.iBSMerkmal01 = Nothing
        Me.utefehler_text.iBSMerkmal02 = Nothing
        Me.utefehler_text.iBSPruefStatus = Nothing
        Me.utefehler_text.iBSSMOD_ok = False
        Me.utefehler_text.Location = New System.Drawing.Point(146, 12)
        Me.utefehler_text.Name = "utefehler_text"
        Me.utefehler_text.ReadOnly = True
        Me.utefehler_text.Size = New System.Drawing.Size(368, 21)
        Me.utefehler_text.TabIndex = 6
        Me.utefehler_text.TabStop = False
        '
        'utefehler_code
        '
        Appearance3.TextHAlignAsString = "Center"
        Me.utefehler_code.Appearance = Appearance3
        Me.utefehler_code.iBSAutoSelect = False
        Me.utefehler_code.iBSFNr = 0
        Me.utefehler_code.iBSMerkmal01 = Nothing
        Me.utefehler_code.iBSMerkmal02 = Nothing
        Me.utefehler_code.iBSPruefStatus = Nothing
        Me.utefehler_code.iBSSMOD_ok = False
        Me.utefehler_code.Location = New System.Drawing.Point(94, 12)
        Me.utefehler_code.Name = "utefehler_code"
        Me.utefehler_code.ReadOnly = True
        Me.utefehler_code.Size = New System.Drawing.Size(46, 21)
        Me.utefehler_code.TabIndex = 5
        Me.utefehler_code.TabStop = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(3, 16)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(85, 13)
        Me.IBSLabel1.TabIndex = 4
        Me.IBSLabel1.Text = "Fehlercode/-text"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ugEIBE)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(641, 645)
        '
        'ugEIBE
        '
        Me.ugEIBE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugEIBE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.TextVAlignAsString = "Middle"
        Me.ugEIBE.DisplayLayout.Override.CellAppearance = Appearance4
        Me.ugEIBE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugEIBE.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugEIBE.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugEIBE.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ugEIBE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ugEIBE.Location = New System.Drawing.Point(3, 3)
        Me.ugEIBE.Name = "ugEIBE"
        Me.ugEIBE.Size = New System.Drawing.Size(635, 610)
        Me.ugEIBE.TabIndex = 1
        Me.ugEIBE.TabStop = False
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(682, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Location = New System.Drawing.Point(0, 27)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(682, 671)
        Me.utcPGM.TabIndex = 13
        UltraTab1.Key = "BISHER"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Bisherige Abfragen"
        UltraTab2.Key = "DATEN"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Daten"
        UltraTab3.Key = "ROHDATEN"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "Rohdaten"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(678, 645)
        '
        'GLAbfrageEIBE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(682, 727)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLAbfrageEIBE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "EIBE"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.ugBisher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.utegewerk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteortbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utegedatle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utekz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.utepfle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteortle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteplzle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utevornamele, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utestrle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utenachnamele, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteplzpf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteplzgk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteplz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utevorname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utestr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utenachname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteanr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utegedat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utegbdat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utestnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utesinr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteabfrage_nr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utefehler_text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utefehler_code, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.ugEIBE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents ugEIBE As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utefehler_code As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utegedat As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utegbdat As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utestnr As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utesinr As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteabfrage_nr As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utefehler_text As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uteplzpf As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteplzgk As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteort As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteplz As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utevorname As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utestr As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utenachname As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteanr As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utepfle As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteortle As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteplzle As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utevornamele As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utestrle As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utenachnamele As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utegewerk As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteortbl As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utegedatle As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utekz As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugBisher As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
