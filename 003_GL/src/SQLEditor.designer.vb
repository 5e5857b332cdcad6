<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQLEditor
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SQLEditor))
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.utePWD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uteUSER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uteDSN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rtfSelect = New System.Windows.Forms.RichTextBox()
        Me.nudTimeOut = New System.Windows.Forms.NumericUpDown()
        Me.lblSekunden = New System.Windows.Forms.Label()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.tabPGM = New System.Windows.Forms.TabControl()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.cmnuFunktionen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.splitPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        CType(Me.utePWD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUSER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteDSN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuFunktionen.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitPGM
        '
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPGM.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitPGM.Location = New System.Drawing.Point(0, 0)
        Me.splitPGM.Name = "splitPGM"
        Me.splitPGM.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.utePWD)
        Me.splitPGM.Panel1.Controls.Add(Me.Label3)
        Me.splitPGM.Panel1.Controls.Add(Me.uteUSER)
        Me.splitPGM.Panel1.Controls.Add(Me.Label2)
        Me.splitPGM.Panel1.Controls.Add(Me.uteDSN)
        Me.splitPGM.Panel1.Controls.Add(Me.Label1)
        Me.splitPGM.Panel1.Controls.Add(Me.rtfSelect)
        Me.splitPGM.Panel1.Controls.Add(Me.nudTimeOut)
        Me.splitPGM.Panel1.Controls.Add(Me.lblSekunden)
        Me.splitPGM.Panel1.Controls.Add(Me.lblTimeout)
        Me.splitPGM.Panel1.Controls.Add(Me.btnStart)
        Me.splitPGM.Panel1.Controls.Add(Me.lblSelect)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.tabPGM)
        Me.splitPGM.Size = New System.Drawing.Size(926, 536)
        Me.splitPGM.SplitterDistance = 129
        Me.splitPGM.TabIndex = 7
        '
        'utePWD
        '
        Me.utePWD.iBSAutoSelect = True
        Me.utePWD.iBSFNr = 0
        Me.utePWD.iBSMerkmal01 = Nothing
        Me.utePWD.iBSMerkmal02 = Nothing
        Me.utePWD.iBSPruefStatus = Nothing
        Me.utePWD.iBSSMOD_ok = False
        Me.utePWD.Location = New System.Drawing.Point(456, 12)
        Me.utePWD.Name = "utePWD"
        Me.utePWD.Size = New System.Drawing.Size(100, 21)
        Me.utePWD.TabIndex = 19
        Me.utePWD.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(397, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Password"
        Me.Label3.Visible = False
        '
        'uteUSER
        '
        Me.uteUSER.iBSAutoSelect = True
        Me.uteUSER.iBSFNr = 0
        Me.uteUSER.iBSMerkmal01 = Nothing
        Me.uteUSER.iBSMerkmal02 = Nothing
        Me.uteUSER.iBSPruefStatus = Nothing
        Me.uteUSER.iBSSMOD_ok = False
        Me.uteUSER.Location = New System.Drawing.Point(269, 12)
        Me.uteUSER.Name = "uteUSER"
        Me.uteUSER.Size = New System.Drawing.Size(100, 21)
        Me.uteUSER.TabIndex = 17
        Me.uteUSER.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(234, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "User"
        Me.Label2.Visible = False
        '
        'uteDSN
        '
        Me.uteDSN.iBSAutoSelect = True
        Me.uteDSN.iBSFNr = 0
        Me.uteDSN.iBSMerkmal01 = Nothing
        Me.uteDSN.iBSMerkmal02 = Nothing
        Me.uteDSN.iBSPruefStatus = Nothing
        Me.uteDSN.iBSSMOD_ok = False
        Me.uteDSN.Location = New System.Drawing.Point(111, 12)
        Me.uteDSN.Name = "uteDSN"
        Me.uteDSN.Size = New System.Drawing.Size(100, 21)
        Me.uteDSN.TabIndex = 15
        Me.uteDSN.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "ODBC-DSN"
        Me.Label1.Visible = False
        '
        'rtfSelect
        '
        Me.rtfSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtfSelect.Location = New System.Drawing.Point(111, 42)
        Me.rtfSelect.Name = "rtfSelect"
        Me.rtfSelect.Size = New System.Drawing.Size(718, 77)
        Me.rtfSelect.TabIndex = 0
        Me.rtfSelect.Text = ""
        '
        'nudTimeOut
        '
        Me.nudTimeOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudTimeOut.Location = New System.Drawing.Point(806, 13)
        Me.nudTimeOut.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudTimeOut.Name = "nudTimeOut"
        Me.nudTimeOut.Size = New System.Drawing.Size(44, 20)
        Me.nudTimeOut.TabIndex = 13
        Me.nudTimeOut.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'lblSekunden
        '
        Me.lblSekunden.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSekunden.AutoSize = True
        Me.lblSekunden.Location = New System.Drawing.Point(856, 16)
        Me.lblSekunden.Name = "lblSekunden"
        Me.lblSekunden.Size = New System.Drawing.Size(56, 13)
        Me.lblSekunden.TabIndex = 12
        Me.lblSekunden.Text = "Sekunden"
        '
        'lblTimeout
        '
        Me.lblTimeout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimeout.AutoSize = True
        Me.lblTimeout.Location = New System.Drawing.Point(755, 16)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(45, 13)
        Me.lblTimeout.TabIndex = 11
        Me.lblTimeout.Text = "Timeout"
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.Location = New System.Drawing.Point(835, 42)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(77, 77)
        Me.btnStart.TabIndex = 1
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'lblSelect
        '
        Me.lblSelect.AutoSize = True
        Me.lblSelect.Location = New System.Drawing.Point(12, 42)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(93, 13)
        Me.lblSelect.TabIndex = 7
        Me.lblSelect.Text = "Select-Kommando"
        '
        'tabPGM
        '
        Me.tabPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPGM.Location = New System.Drawing.Point(0, 0)
        Me.tabPGM.Name = "tabPGM"
        Me.tabPGM.SelectedIndex = 0
        Me.tabPGM.Size = New System.Drawing.Size(922, 399)
        Me.tabPGM.TabIndex = 2
        '
        'cmnuFunktionen
        '
        Me.cmnuFunktionen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
        Me.cmnuFunktionen.Name = "cmnSonderFunktionen"
        Me.cmnuFunktionen.Size = New System.Drawing.Size(179, 48)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(178, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
        '
        'SQLEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 536)
        Me.Controls.Add(Me.splitPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SQLEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL-Editor"
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel1.PerformLayout()
        Me.splitPGM.Panel2.ResumeLayout(False)
        CType(Me.splitPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPGM.ResumeLayout(False)
        CType(Me.utePWD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUSER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteDSN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuFunktionen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splitPGM As SplitContainer
    Friend WithEvents btnStart As Button
    Friend WithEvents lblSelect As Label
    Friend WithEvents nudTimeOut As NumericUpDown
    Friend WithEvents lblSekunden As Label
    Friend WithEvents lblTimeout As Label
    Friend WithEvents rtfSelect As RichTextBox
    Friend WithEvents tabPGM As TabControl
    Friend WithEvents utePWD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Label3 As Label
    Friend WithEvents uteUSER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Label2 As Label
    Friend WithEvents uteDSN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Label1 As Label
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents cmnuFunktionen As ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As ToolStripMenuItem
End Class
