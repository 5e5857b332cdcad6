<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLFTP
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
        Dim Override1 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLFTP))
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New Infragistics.Win.Misc.UltraButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugAnzeige = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.cmnuDownload = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiASCII = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBINAER = New System.Windows.Forms.ToolStripMenuItem()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBenutzer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.utePasswort = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnAnmelden = New CYLARIA.ENTW.iBS.iBSButton()
        Me.utreeServer = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDownload.SuspendLayout()
        CType(Me.uteBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utreeServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(459, 24)
        Me.mnuPGM.TabIndex = 19
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiHilfe
        '
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
        Me.tsmiHilfe.Text = "?"
        '
        'tsmiHilfeHilfe
        '
        Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(106, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(360, 614)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(96, 23)
        Me.btnEnde.TabIndex = 1
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "&Ende"
        '
        'ugAnzeige
        '
        Me.ugAnzeige.ContextMenuStrip = Me.cmnuDownload
        Me.ugAnzeige.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugAnzeige.Location = New System.Drawing.Point(0, 0)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(449, 239)
        Me.ugAnzeige.TabIndex = 0
        '
        'cmnuDownload
        '
        Me.cmnuDownload.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiASCII, Me.tsmiBINAER})
        Me.cmnuDownload.Name = "cmnuDownload"
        Me.cmnuDownload.Size = New System.Drawing.Size(236, 48)
        '
        'tsmiASCII
        '
        Me.tsmiASCII.Name = "tsmiASCII"
        Me.tsmiASCII.Size = New System.Drawing.Size(235, 22)
        Me.tsmiASCII.Tag = "ASCII"
        Me.tsmiASCII.Text = "im ASCII-Format herunterladen"
        '
        'tsmiBINAER
        '
        Me.tsmiBINAER.Name = "tsmiBINAER"
        Me.tsmiBINAER.Size = New System.Drawing.Size(235, 22)
        Me.tsmiBINAER.Tag = "BINAER"
        Me.tsmiBINAER.Text = "binär herunterladen"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(19, 23)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel1.TabIndex = 21
        Me.IBSLabel1.Text = "Benutzer"
        '
        'uteBenutzer
        '
        Me.uteBenutzer.iBSAutoSelect = False
        Me.uteBenutzer.iBSFNr = 0
        Me.uteBenutzer.iBSMerkmal01 = Nothing
        Me.uteBenutzer.iBSMerkmal02 = Nothing
        Me.uteBenutzer.iBSPruefStatus = Nothing
        Me.uteBenutzer.iBSSMOD_ok = False
        Me.uteBenutzer.Location = New System.Drawing.Point(74, 19)
        Me.uteBenutzer.Name = "uteBenutzer"
        Me.uteBenutzer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.uteBenutzer.Size = New System.Drawing.Size(120, 21)
        Me.uteBenutzer.TabIndex = 0
        '
        'utePasswort
        '
        Me.utePasswort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePasswort.iBSAutoSelect = False
        Me.utePasswort.iBSFNr = 0
        Me.utePasswort.iBSMerkmal01 = Nothing
        Me.utePasswort.iBSMerkmal02 = Nothing
        Me.utePasswort.iBSPruefStatus = Nothing
        Me.utePasswort.iBSSMOD_ok = False
        Me.utePasswort.Location = New System.Drawing.Point(310, 19)
        Me.utePasswort.Name = "utePasswort"
        Me.utePasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePasswort.Size = New System.Drawing.Size(120, 21)
        Me.utePasswort.TabIndex = 1
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(254, 23)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel2.TabIndex = 23
        Me.IBSLabel2.Text = "Passwort"
        '
        'btnAnmelden
        '
        Me.btnAnmelden.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnmelden.Location = New System.Drawing.Point(22, 46)
        Me.btnAnmelden.Name = "btnAnmelden"
        Me.btnAnmelden.Size = New System.Drawing.Size(408, 23)
        Me.btnAnmelden.TabIndex = 2
        Me.btnAnmelden.Text = "v v v   A n m e l d e n   v v v"
        Me.btnAnmelden.UseVisualStyleBackColor = True
        '
        'utreeServer
        '
        Me.utreeServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utreeServer.Location = New System.Drawing.Point(0, 0)
        Me.utreeServer.Name = "utreeServer"
        Override1.Sort = Infragistics.Win.UltraWinTree.SortType.None
        Me.utreeServer.Override = Override1
        Me.utreeServer.Size = New System.Drawing.Size(449, 242)
        Me.utreeServer.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnAnmelden)
        Me.GroupBox1.Controls.Add(Me.IBSLabel1)
        Me.GroupBox1.Controls.Add(Me.uteBenutzer)
        Me.GroupBox1.Controls.Add(Me.utePasswort)
        Me.GroupBox1.Controls.Add(Me.IBSLabel2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(453, 82)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anmeldung"
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.Location = New System.Drawing.Point(3, 115)
        Me.splitPGM.Name = "splitPGM"
        Me.splitPGM.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.utreeServer)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.ugAnzeige)
        Me.splitPGM.Size = New System.Drawing.Size(453, 493)
        Me.splitPGM.SplitterDistance = 246
        Me.splitPGM.TabIndex = 28
        '
        'GLFTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 668)
        Me.Controls.Add(Me.splitPGM)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLFTP"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FTP"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.splitPGM, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDownload.ResumeLayout(False)
        CType(Me.uteBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePasswort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utreeServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel2.ResumeLayout(False)
        Me.splitPGM.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnde As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugAnzeige As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBenutzer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utePasswort As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnAnmelden As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents utreeServer As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents splitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents cmnuDownload As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiASCII As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBINAER As System.Windows.Forms.ToolStripMenuItem

End Class
