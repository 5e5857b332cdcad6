<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PAR_GLSUBVERW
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PAR_GLSUBVERW))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.uneSDS_ID_ZUSATZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.lblSDS_ID_ZUSATZ = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uchkFS2KTO = New CYLARIA.ENTW.iBS.iBSuCheckEditor
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lnkEIBE = New CYLARIA.ENTW.iBS.iBSLinkLabel
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteEIBE_key = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteEIBE_user = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.btnSpeichern = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        CType(Me.uneSDS_ID_ZUSATZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkFS2KTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uteEIBE_key, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteEIBE_user, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.uneSDS_ID_ZUSATZ)
        Me.GroupBox2.Controls.Add(Me.lblSDS_ID_ZUSATZ)
        Me.GroupBox2.Controls.Add(Me.uchkFS2KTO)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(602, 117)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'uneSDS_ID_ZUSATZ
        '
        Me.uneSDS_ID_ZUSATZ.FormatString = "0"
        Me.uneSDS_ID_ZUSATZ.iBSAutoSelect = True
        Me.uneSDS_ID_ZUSATZ.iBSFNr = 0
        Me.uneSDS_ID_ZUSATZ.iBSMerkmal01 = Nothing
        Me.uneSDS_ID_ZUSATZ.iBSMerkmal02 = Nothing
        Me.uneSDS_ID_ZUSATZ.iBSPruefStatus = Nothing
        Me.uneSDS_ID_ZUSATZ.iBSSMOD_ok = False
        Me.uneSDS_ID_ZUSATZ.Location = New System.Drawing.Point(226, 70)
        Me.uneSDS_ID_ZUSATZ.MaskInput = "nnn"
        Me.uneSDS_ID_ZUSATZ.MaxValue = 750
        Me.uneSDS_ID_ZUSATZ.MinValue = 0
        Me.uneSDS_ID_ZUSATZ.Name = "uneSDS_ID_ZUSATZ"
        Me.uneSDS_ID_ZUSATZ.Nullable = True
        Me.uneSDS_ID_ZUSATZ.Size = New System.Drawing.Size(43, 21)
        Me.uneSDS_ID_ZUSATZ.TabIndex = 15
        Me.uneSDS_ID_ZUSATZ.Visible = False
        '
        'lblSDS_ID_ZUSATZ
        '
        Me.lblSDS_ID_ZUSATZ.AutoSize = True
        Me.lblSDS_ID_ZUSATZ.iBSMerkmal01 = Nothing
        Me.lblSDS_ID_ZUSATZ.iBSMerkmal02 = Nothing
        Me.lblSDS_ID_ZUSATZ.Location = New System.Drawing.Point(23, 74)
        Me.lblSDS_ID_ZUSATZ.Name = "lblSDS_ID_ZUSATZ"
        Me.lblSDS_ID_ZUSATZ.Size = New System.Drawing.Size(176, 13)
        Me.lblSDS_ID_ZUSATZ.TabIndex = 14
        Me.lblSDS_ID_ZUSATZ.Text = "SDS-Id Zusatzfeld für Freistellungen"
        Me.lblSDS_ID_ZUSATZ.Visible = False
        '
        'uchkFS2KTO
        '
        Me.uchkFS2KTO.iBSMerkmal01 = Nothing
        Me.uchkFS2KTO.iBSMerkmal02 = Nothing
        Me.uchkFS2KTO.Location = New System.Drawing.Point(23, 28)
        Me.uchkFS2KTO.Name = "uchkFS2KTO"
        Me.uchkFS2KTO.Size = New System.Drawing.Size(659, 25)
        Me.uchkFS2KTO.TabIndex = 0
        Me.uchkFS2KTO.Text = "Beim Erfassen/Ändern einer Freistellung Kz. Freistellung in zugeordneten Konten auf" & _
            " 'ja' setzen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lnkEIBE)
        Me.GroupBox1.Controls.Add(Me.IBSLabel3)
        Me.GroupBox1.Controls.Add(Me.uteEIBE_key)
        Me.GroupBox1.Controls.Add(Me.IBSLabel2)
        Me.GroupBox1.Controls.Add(Me.uteEIBE_user)
        Me.GroupBox1.Controls.Add(Me.IBSLabel1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 126)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(602, 111)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "EIBE-Anmeldung"
        '
        'lnkEIBE
        '
        Me.lnkEIBE.AutoSize = True
        Me.lnkEIBE.iBSMerkmal01 = Nothing
        Me.lnkEIBE.iBSMerkmal02 = Nothing
        Me.lnkEIBE.Location = New System.Drawing.Point(326, 71)
        Me.lnkEIBE.Name = "lnkEIBE"
        Me.lnkEIBE.Size = New System.Drawing.Size(154, 13)
        Me.lnkEIBE.TabIndex = 4
        Me.lnkEIBE.TabStop = True
        Me.lnkEIBE.Text = "https://eibe.bff-online.de/eibe/"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(23, 71)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(297, 13)
        Me.IBSLabel3.TabIndex = 5
        Me.IBSLabel3.Text = "Die Registrierung ist unter folgender Internet-Adresse möglich:"
        '
        'uteEIBE_key
        '
        Me.uteEIBE_key.iBSAutoSelect = False
        Me.uteEIBE_key.iBSFNr = 0
        Me.uteEIBE_key.iBSMerkmal01 = Nothing
        Me.uteEIBE_key.iBSMerkmal02 = Nothing
        Me.uteEIBE_key.iBSPruefStatus = Nothing
        Me.uteEIBE_key.iBSSMOD_ok = False
        Me.uteEIBE_key.Location = New System.Drawing.Point(398, 27)
        Me.uteEIBE_key.Name = "uteEIBE_key"
        Me.uteEIBE_key.Size = New System.Drawing.Size(180, 21)
        Me.uteEIBE_key.TabIndex = 1
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(290, 31)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel2.TabIndex = 2
        Me.IBSLabel2.Text = "XML-RPC-Schlüssel"
        '
        'uteEIBE_user
        '
        Me.uteEIBE_user.iBSAutoSelect = False
        Me.uteEIBE_user.iBSFNr = 0
        Me.uteEIBE_user.iBSMerkmal01 = Nothing
        Me.uteEIBE_user.iBSMerkmal02 = Nothing
        Me.uteEIBE_user.iBSPruefStatus = Nothing
        Me.uteEIBE_user.iBSSMOD_ok = False
        Me.uteEIBE_user.Location = New System.Drawing.Point(104, 27)
        Me.uteEIBE_user.Name = "uteEIBE_user"
        Me.uteEIBE_user.Size = New System.Drawing.Size(180, 21)
        Me.uteEIBE_user.TabIndex = 0
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(23, 31)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(75, 13)
        Me.IBSLabel1.TabIndex = 0
        Me.IBSLabel1.Text = "Benutzername"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(539, 243)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(458, 243)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 2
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
        'PAR_GLSUBVERW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 295)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PAR_GLSUBVERW"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Programmparameter Subunternehmer-Verwaltung"
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uneSDS_ID_ZUSATZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkFS2KTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteEIBE_key, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEIBE_user, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uteEIBE_user As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents lnkEIBE As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uteEIBE_key As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uchkFS2KTO As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uneSDS_ID_ZUSATZ As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents lblSDS_ID_ZUSATZ As CYLARIA.ENTW.iBS.iBSLabel
End Class
