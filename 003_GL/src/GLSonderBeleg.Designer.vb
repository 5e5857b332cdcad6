<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLSonderBeleg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLSonderBeleg))
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ucboKTEXT = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.uneJahr = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.TELLERIOLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TELLERIOLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblBELKR = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboBELKR = New CYLARIA.ENTW.iBS.iBSuCombo()
        CType(Me.ucboKTEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboBELKR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(326, 115)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 3
        Me.btnSpeichern.Text = "OK"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(245, 115)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 4
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbd.ShowNewFolderButton = False
        '
        'ucboKTEXT
        '
        Me.ucboKTEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboKTEXT.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.ucboKTEXT.iBSMerkmal01 = Nothing
        Me.ucboKTEXT.iBSMerkmal02 = Nothing
        Me.ucboKTEXT.LimitToList = True
        Me.ucboKTEXT.Location = New System.Drawing.Point(75, 75)
        Me.ucboKTEXT.MaxDropDownItems = 20
        Me.ucboKTEXT.Name = "ucboKTEXT"
        Me.ucboKTEXT.Size = New System.Drawing.Size(326, 22)
        Me.ucboKTEXT.TabIndex = 2
        '
        'uneJahr
        '
        Me.uneJahr.FormatString = "0000"
        Me.uneJahr.iBSAutoSelect = True
        Me.uneJahr.iBSFNr = 0
        Me.uneJahr.iBSMerkmal01 = Nothing
        Me.uneJahr.iBSMerkmal02 = Nothing
        Me.uneJahr.iBSPruefStatus = Nothing
        Me.uneJahr.iBSSMOD_ok = False
        Me.uneJahr.Location = New System.Drawing.Point(143, 12)
        Me.uneJahr.Name = "uneJahr"
        Me.uneJahr.Nullable = True
        Me.uneJahr.ReadOnly = True
        Me.uneJahr.Size = New System.Drawing.Size(46, 21)
        Me.uneJahr.TabIndex = 0
        Me.uneJahr.TabStop = False
        '
        'TELLERIOLabel1
        '
        Me.TELLERIOLabel1.AutoSize = True
        Me.TELLERIOLabel1.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel1.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel1.Location = New System.Drawing.Point(12, 16)
        Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
        Me.TELLERIOLabel1.Size = New System.Drawing.Size(125, 13)
        Me.TELLERIOLabel1.TabIndex = 17
        Me.TELLERIOLabel1.Text = "Sonderbeleg für das Jahr"
        '
        'TELLERIOLabel2
        '
        Me.TELLERIOLabel2.AutoSize = True
        Me.TELLERIOLabel2.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel2.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel2.Location = New System.Drawing.Point(12, 80)
        Me.TELLERIOLabel2.Name = "TELLERIOLabel2"
        Me.TELLERIOLabel2.Size = New System.Drawing.Size(45, 13)
        Me.TELLERIOLabel2.TabIndex = 18
        Me.TELLERIOLabel2.Text = "Kurztext"
        '
        'lblBELKR
        '
        Me.lblBELKR.AutoSize = True
        Me.lblBELKR.iBSMerkmal01 = Nothing
        Me.lblBELKR.iBSMerkmal02 = Nothing
        Me.lblBELKR.Location = New System.Drawing.Point(12, 48)
        Me.lblBELKR.Name = "lblBELKR"
        Me.lblBELKR.Size = New System.Drawing.Size(56, 13)
        Me.lblBELKR.TabIndex = 19
        Me.lblBELKR.Text = "Belegkreis"
        '
        'ucboBELKR
        '
        Me.ucboBELKR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboBELKR.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboBELKR.iBSMerkmal01 = Nothing
        Me.ucboBELKR.iBSMerkmal02 = Nothing
        Me.ucboBELKR.Location = New System.Drawing.Point(75, 43)
        Me.ucboBELKR.MaxDropDownItems = 20
        Me.ucboBELKR.Name = "ucboBELKR"
        Me.ucboBELKR.ReadOnly = True
        Me.ucboBELKR.Size = New System.Drawing.Size(326, 22)
        Me.ucboBELKR.TabIndex = 1
        Me.ucboBELKR.TabStop = False
        '
        'GLSonderBeleg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 167)
        Me.Controls.Add(Me.ucboBELKR)
        Me.Controls.Add(Me.lblBELKR)
        Me.Controls.Add(Me.TELLERIOLabel2)
        Me.Controls.Add(Me.TELLERIOLabel1)
        Me.Controls.Add(Me.uneJahr)
        Me.Controls.Add(Me.ucboKTEXT)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLSonderBeleg"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ermittlung Sonderbelegnummer"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.ucboKTEXT, 0)
        Me.Controls.SetChildIndex(Me.uneJahr, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel1, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel2, 0)
        Me.Controls.SetChildIndex(Me.lblBELKR, 0)
        Me.Controls.SetChildIndex(Me.ucboBELKR, 0)
        CType(Me.ucboKTEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboBELKR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents ucboKTEXT As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uneJahr As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents lblBELKR As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboBELKR As CYLARIA.ENTW.iBS.iBSuCombo
End Class
