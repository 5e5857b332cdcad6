<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLBLZEINLESEN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBLZEINLESEN))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneBLZinIBS = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneBLZinExcel = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.uteBLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBLZinIBS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBLZinExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(644, 44)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "abstellen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(563, 44)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 1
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
        Me.IBSLabel1.Location = New System.Drawing.Point(12, 15)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(144, 13)
        Me.IBSLabel1.TabIndex = 4
        Me.IBSLabel1.Text = "Exceldatei mit Bankleitzahlen"
        '
        'uteBLZ
        '
        Me.uteBLZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.srch_16
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton1.Appearance = Appearance1
        EditorButton1.Key = "SUCHEN"
        Me.uteBLZ.ButtonsRight.Add(EditorButton1)
        Me.uteBLZ.iBSAutoSelect = False
        Me.uteBLZ.iBSFNr = 0
        Me.uteBLZ.iBSMerkmal01 = Nothing
        Me.uteBLZ.iBSMerkmal02 = Nothing
        Me.uteBLZ.iBSPruefStatus = Nothing
        Me.uteBLZ.iBSSMOD_ok = False
        Me.uteBLZ.Location = New System.Drawing.Point(162, 11)
        Me.uteBLZ.Name = "uteBLZ"
        Me.uteBLZ.ReadOnly = True
        Me.uteBLZ.Size = New System.Drawing.Size(557, 21)
        Me.uteBLZ.TabIndex = 5
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(159, 49)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(92, 13)
        Me.IBSLabel2.TabIndex = 6
        Me.IBSLabel2.Text = "Anzahl BLZ in iBS"
        '
        'uneBLZinIBS
        '
        Me.uneBLZinIBS.FormatString = "N0"
        Me.uneBLZinIBS.iBSAutoSelect = False
        Me.uneBLZinIBS.iBSFNr = 0
        Me.uneBLZinIBS.iBSMerkmal01 = Nothing
        Me.uneBLZinIBS.iBSMerkmal02 = Nothing
        Me.uneBLZinIBS.iBSPruefStatus = Nothing
        Me.uneBLZinIBS.iBSSMOD_ok = False
        Me.uneBLZinIBS.Location = New System.Drawing.Point(257, 44)
        Me.uneBLZinIBS.MaskInput = "nnnnnn"
        Me.uneBLZinIBS.Name = "uneBLZinIBS"
        Me.uneBLZinIBS.Nullable = True
        Me.uneBLZinIBS.ReadOnly = True
        Me.uneBLZinIBS.Size = New System.Drawing.Size(58, 21)
        Me.uneBLZinIBS.TabIndex = 7
        '
        'uneBLZinExcel
        '
        Me.uneBLZinExcel.FormatString = "N0"
        Me.uneBLZinExcel.iBSAutoSelect = False
        Me.uneBLZinExcel.iBSFNr = 0
        Me.uneBLZinExcel.iBSMerkmal01 = Nothing
        Me.uneBLZinExcel.iBSMerkmal02 = Nothing
        Me.uneBLZinExcel.iBSPruefStatus = Nothing
        Me.uneBLZinExcel.iBSSMOD_ok = False
        Me.uneBLZinExcel.Location = New System.Drawing.Point(429, 44)
        Me.uneBLZinExcel.MaskInput = "nnnnnn"
        Me.uneBLZinExcel.Name = "uneBLZinExcel"
        Me.uneBLZinExcel.Nullable = True
        Me.uneBLZinExcel.ReadOnly = True
        Me.uneBLZinExcel.Size = New System.Drawing.Size(58, 21)
        Me.uneBLZinExcel.TabIndex = 9
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(321, 49)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(102, 13)
        Me.IBSLabel3.TabIndex = 8
        Me.IBSLabel3.Text = "Anzahl BLZ in Excel"
        '
        'GLBLZEINLESEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 96)
        Me.Controls.Add(Me.uneBLZinExcel)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.uneBLZinIBS)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.uteBLZ)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLBLZEINLESEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bankleitzahlen einlesen"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.uteBLZ, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.uneBLZinIBS, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel3, 0)
        Me.Controls.SetChildIndex(Me.uneBLZinExcel, 0)
        CType(Me.uteBLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBLZinIBS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBLZinExcel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneBLZinIBS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneBLZinExcel As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel

End Class
