<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRA00001ELO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRA00001ELO))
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
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteKurztext = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteLangtext = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.uteKurztext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteLangtext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(490, 149)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(409, 149)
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
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(21, 16)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel1.TabIndex = 6
        Me.IBSLabel1.Text = "Kurzbezeichung"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(21, 43)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel2.TabIndex = 7
        Me.IBSLabel2.Text = "Zusatztext"
        '
        'uteKurztext
        '
        Me.uteKurztext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteKurztext.iBSAutoSelect = True
        Me.uteKurztext.iBSFNr = 0
        Me.uteKurztext.iBSMerkmal01 = Nothing
        Me.uteKurztext.iBSMerkmal02 = Nothing
        Me.uteKurztext.iBSPruefStatus = Nothing
        Me.uteKurztext.iBSSMOD_ok = False
        Me.uteKurztext.Location = New System.Drawing.Point(110, 12)
        Me.uteKurztext.MaxLength = 80
        Me.uteKurztext.Name = "uteKurztext"
        Me.uteKurztext.Size = New System.Drawing.Size(455, 21)
        Me.uteKurztext.TabIndex = 0
        '
        'uteLangtext
        '
        Me.uteLangtext.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteLangtext.iBSAutoSelect = False
        Me.uteLangtext.iBSFNr = 0
        Me.uteLangtext.iBSMerkmal01 = Nothing
        Me.uteLangtext.iBSMerkmal02 = Nothing
        Me.uteLangtext.iBSPruefStatus = Nothing
        Me.uteLangtext.iBSSMOD_ok = False
        Me.uteLangtext.Location = New System.Drawing.Point(110, 39)
        Me.uteLangtext.Multiline = True
        Me.uteLangtext.Name = "uteLangtext"
        Me.uteLangtext.Size = New System.Drawing.Size(455, 104)
        Me.uteLangtext.TabIndex = 1
        '
        'DRA00001ELO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 201)
        Me.Controls.Add(Me.uteLangtext)
        Me.Controls.Add(Me.uteKurztext)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DRA00001ELO"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Elo-Postbox"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.uteKurztext, 0)
        Me.Controls.SetChildIndex(Me.uteLangtext, 0)
        CType(Me.uteKurztext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteLangtext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents fbd As FolderBrowserDialog
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnOK As Button
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteKurztext As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteLangtext As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
