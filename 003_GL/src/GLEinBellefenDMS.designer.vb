<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLEinBellefenDMS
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLEinBellefenDMS))
        Me.uteAuszugMaske = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uosAuszugZusatz = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteAuszugBankverbIndex = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteAuszugNrIndex = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteAbwNrIndex = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteFirmaNrIndex = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.uteAuszugMaske, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uosAuszugZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAuszugBankverbIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAuszugNrIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uteAbwNrIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFirmaNrIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uteAuszugMaske
        '
        Me.uteAuszugMaske.iBSAutoSelect = True
        Me.uteAuszugMaske.iBSFNr = 0
        Me.uteAuszugMaske.iBSMerkmal01 = Nothing
        Me.uteAuszugMaske.iBSMerkmal02 = Nothing
        Me.uteAuszugMaske.iBSPruefStatus = Nothing
        Me.uteAuszugMaske.iBSSMOD_ok = False
        Me.uteAuszugMaske.Location = New System.Drawing.Point(203, 25)
        Me.uteAuszugMaske.Name = "uteAuszugMaske"
        Me.uteAuszugMaske.ShowOverflowIndicator = True
        Me.uteAuszugMaske.Size = New System.Drawing.Size(291, 21)
        Me.uteAuszugMaske.TabIndex = 0
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(468, 292)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 13
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(387, 292)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 14
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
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
        Me.IBSLabel1.Location = New System.Drawing.Point(28, 29)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(119, 13)
        Me.IBSLabel1.TabIndex = 15
        Me.IBSLabel1.Text = "Name der Maske (MS=)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uteFirmaNrIndex)
        Me.GroupBox1.Controls.Add(Me.IBSLabel9)
        Me.GroupBox1.Controls.Add(Me.uosAuszugZusatz)
        Me.GroupBox1.Controls.Add(Me.IBSLabel6)
        Me.GroupBox1.Controls.Add(Me.IBSLabel5)
        Me.GroupBox1.Controls.Add(Me.uteAuszugBankverbIndex)
        Me.GroupBox1.Controls.Add(Me.IBSLabel4)
        Me.GroupBox1.Controls.Add(Me.IBSLabel3)
        Me.GroupBox1.Controls.Add(Me.uteAuszugNrIndex)
        Me.GroupBox1.Controls.Add(Me.IBSLabel2)
        Me.GroupBox1.Controls.Add(Me.IBSLabel1)
        Me.GroupBox1.Controls.Add(Me.uteAuszugMaske)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(543, 176)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parameter zum Aufruf von Kontoauszügen"
        '
        'uosAuszugZusatz
        '
        Me.uosAuszugZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosAuszugZusatz.iBSHilfe_Einsprung = Nothing
        Me.uosAuszugZusatz.iBSMerkmal01 = Nothing
        Me.uosAuszugZusatz.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "OHNE"
        ValueListItem1.DisplayText = "ohne"
        ValueListItem2.DataValue = "10075"
        ValueListItem2.DisplayText = "10075=0"
        ValueListItem3.DataValue = "10070"
        ValueListItem3.DisplayText = "10070=Firma"
        Me.uosAuszugZusatz.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosAuszugZusatz.ItemSpacingHorizontal = 10
        Me.uosAuszugZusatz.ItemSpacingVertical = 8
        Me.uosAuszugZusatz.Location = New System.Drawing.Point(203, 133)
        Me.uosAuszugZusatz.Name = "uosAuszugZusatz"
        Me.uosAuszugZusatz.Size = New System.Drawing.Size(291, 21)
        Me.uosAuszugZusatz.TabIndex = 23
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(28, 137)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(86, 13)
        Me.IBSLabel6.TabIndex = 22
        Me.IBSLabel6.Text = "Zusatzparameter"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(291, 110)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(182, 13)
        Me.IBSLabel5.TabIndex = 21
        Me.IBSLabel5.Text = "(nur bei Firmen mit mehreren Banken)"
        '
        'uteAuszugBankverbIndex
        '
        Me.uteAuszugBankverbIndex.iBSAutoSelect = True
        Me.uteAuszugBankverbIndex.iBSFNr = 0
        Me.uteAuszugBankverbIndex.iBSMerkmal01 = Nothing
        Me.uteAuszugBankverbIndex.iBSMerkmal02 = Nothing
        Me.uteAuszugBankverbIndex.iBSPruefStatus = Nothing
        Me.uteAuszugBankverbIndex.iBSSMOD_ok = False
        Me.uteAuszugBankverbIndex.Location = New System.Drawing.Point(203, 106)
        Me.uteAuszugBankverbIndex.Name = "uteAuszugBankverbIndex"
        Me.uteAuszugBankverbIndex.ShowOverflowIndicator = True
        Me.uteAuszugBankverbIndex.Size = New System.Drawing.Size(82, 21)
        Me.uteAuszugBankverbIndex.TabIndex = 20
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(28, 110)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(143, 13)
        Me.IBSLabel4.TabIndex = 19
        Me.IBSLabel4.Text = "Bankverbindung-Index-Index"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(291, 83)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(64, 13)
        Me.IBSLabel3.TabIndex = 18
        Me.IBSLabel3.Text = "(z.B. 10037)"
        '
        'uteAuszugNrIndex
        '
        Me.uteAuszugNrIndex.iBSAutoSelect = True
        Me.uteAuszugNrIndex.iBSFNr = 0
        Me.uteAuszugNrIndex.iBSMerkmal01 = Nothing
        Me.uteAuszugNrIndex.iBSMerkmal02 = Nothing
        Me.uteAuszugNrIndex.iBSPruefStatus = Nothing
        Me.uteAuszugNrIndex.iBSSMOD_ok = False
        Me.uteAuszugNrIndex.Location = New System.Drawing.Point(203, 79)
        Me.uteAuszugNrIndex.Name = "uteAuszugNrIndex"
        Me.uteAuszugNrIndex.ShowOverflowIndicator = True
        Me.uteAuszugNrIndex.Size = New System.Drawing.Size(82, 21)
        Me.uteAuszugNrIndex.TabIndex = 17
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(28, 83)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(105, 13)
        Me.IBSLabel2.TabIndex = 16
        Me.IBSLabel2.Text = "Auszugsnumer-Index"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.IBSLabel8)
        Me.GroupBox2.Controls.Add(Me.uteAbwNrIndex)
        Me.GroupBox2.Controls.Add(Me.IBSLabel7)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(537, 92)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Anzeigen nicht definierte Belege (Default: 10006=<Belegnummer>)"
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(285, 42)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(89, 13)
        Me.IBSLabel8.TabIndex = 20
        Me.IBSLabel8.Text = "=<Belegnummer>"
        '
        'uteAbwNrIndex
        '
        Me.uteAbwNrIndex.iBSAutoSelect = True
        Me.uteAbwNrIndex.iBSFNr = 0
        Me.uteAbwNrIndex.iBSMerkmal01 = Nothing
        Me.uteAbwNrIndex.iBSMerkmal02 = Nothing
        Me.uteAbwNrIndex.iBSPruefStatus = Nothing
        Me.uteAbwNrIndex.iBSSMOD_ok = False
        Me.uteAbwNrIndex.Location = New System.Drawing.Point(197, 38)
        Me.uteAbwNrIndex.Name = "uteAbwNrIndex"
        Me.uteAbwNrIndex.ShowOverflowIndicator = True
        Me.uteAbwNrIndex.Size = New System.Drawing.Size(82, 21)
        Me.uteAbwNrIndex.TabIndex = 19
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(22, 42)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(104, 13)
        Me.IBSLabel7.TabIndex = 18
        Me.IBSLabel7.Text = "Abweichender Index"
        '
        'uteFirmaNrIndex
        '
        Me.uteFirmaNrIndex.iBSAutoSelect = True
        Me.uteFirmaNrIndex.iBSFNr = 0
        Me.uteFirmaNrIndex.iBSMerkmal01 = Nothing
        Me.uteFirmaNrIndex.iBSMerkmal02 = Nothing
        Me.uteFirmaNrIndex.iBSPruefStatus = Nothing
        Me.uteFirmaNrIndex.iBSSMOD_ok = False
        Me.uteFirmaNrIndex.Location = New System.Drawing.Point(203, 52)
        Me.uteFirmaNrIndex.Name = "uteFirmaNrIndex"
        Me.uteFirmaNrIndex.ShowOverflowIndicator = True
        Me.uteFirmaNrIndex.Size = New System.Drawing.Size(82, 21)
        Me.uteFirmaNrIndex.TabIndex = 25
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(28, 56)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(104, 13)
        Me.IBSLabel9.TabIndex = 24
        Me.IBSLabel9.Text = "Firmennummer-Index"
        '
        'GLEinBellefenDMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(546, 344)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLEinBellefenDMS"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firmeneinstellungen für Starke-DMS"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        CType(Me.uteAuszugMaske, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uosAuszugZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAuszugBankverbIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAuszugNrIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uteAbwNrIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFirmaNrIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents uteAuszugMaske As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uosAuszugZusatz As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteAuszugBankverbIndex As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteAuszugNrIndex As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteAbwNrIndex As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteFirmaNrIndex As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
End Class
