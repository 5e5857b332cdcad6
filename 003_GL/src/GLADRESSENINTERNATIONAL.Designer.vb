<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENINTERNATIONAL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENINTERNATIONAL))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.ugAdressen = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uchkHANDY2 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkHANDY1 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkTEL2 = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkTEL_PRIV = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkFAX = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkTEL = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkMitLeerstelle = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uteErsetzenDurch = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.uchkAP_HANDY = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkAP_PRIVAT = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkAP_FAX = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkAP_TEL = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uosWas = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uchkHANDY2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkHANDY1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkTEL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkTEL_PRIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkFAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMitLeerstelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteErsetzenDurch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uchkAP_HANDY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkAP_PRIVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkAP_FAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkAP_TEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosWas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(616, 441)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'ugAdressen
        '
        Me.ugAdressen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAdressen.iBSHilfe_Einsprung = Nothing
        Me.ugAdressen.iBSMerkmal01 = Nothing
        Me.ugAdressen.iBSMerkmal02 = Nothing
        Me.ugAdressen.Location = New System.Drawing.Point(355, 12)
        Me.ugAdressen.Name = "ugAdressen"
        Me.ugAdressen.Size = New System.Drawing.Size(417, 423)
        Me.ugAdressen.TabIndex = 1
        Me.ugAdressen.TabStop = False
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uchkHANDY2)
        Me.GroupBox1.Controls.Add(Me.uchkHANDY1)
        Me.GroupBox1.Controls.Add(Me.uchkTEL2)
        Me.GroupBox1.Controls.Add(Me.uchkTEL_PRIV)
        Me.GroupBox1.Controls.Add(Me.uchkFAX)
        Me.GroupBox1.Controls.Add(Me.uchkTEL)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(337, 137)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Felder von Adressen"
        '
        'uchkHANDY2
        '
        Me.uchkHANDY2.iBSMerkmal01 = Nothing
        Me.uchkHANDY2.iBSMerkmal02 = Nothing
        Me.uchkHANDY2.Location = New System.Drawing.Point(155, 80)
        Me.uchkHANDY2.Name = "uchkHANDY2"
        Me.uchkHANDY2.Size = New System.Drawing.Size(120, 20)
        Me.uchkHANDY2.TabIndex = 5
        Me.uchkHANDY2.Text = "Handy 2"
        '
        'uchkHANDY1
        '
        Me.uchkHANDY1.iBSMerkmal01 = Nothing
        Me.uchkHANDY1.iBSMerkmal02 = Nothing
        Me.uchkHANDY1.Location = New System.Drawing.Point(29, 80)
        Me.uchkHANDY1.Name = "uchkHANDY1"
        Me.uchkHANDY1.Size = New System.Drawing.Size(120, 20)
        Me.uchkHANDY1.TabIndex = 4
        Me.uchkHANDY1.Text = "Handy 1"
        '
        'uchkTEL2
        '
        Me.uchkTEL2.iBSMerkmal01 = Nothing
        Me.uchkTEL2.iBSMerkmal02 = Nothing
        Me.uchkTEL2.Location = New System.Drawing.Point(155, 54)
        Me.uchkTEL2.Name = "uchkTEL2"
        Me.uchkTEL2.Size = New System.Drawing.Size(120, 20)
        Me.uchkTEL2.TabIndex = 3
        Me.uchkTEL2.Text = "Telefon 2"
        '
        'uchkTEL_PRIV
        '
        Me.uchkTEL_PRIV.iBSMerkmal01 = Nothing
        Me.uchkTEL_PRIV.iBSMerkmal02 = Nothing
        Me.uchkTEL_PRIV.Location = New System.Drawing.Point(29, 54)
        Me.uchkTEL_PRIV.Name = "uchkTEL_PRIV"
        Me.uchkTEL_PRIV.Size = New System.Drawing.Size(120, 20)
        Me.uchkTEL_PRIV.TabIndex = 2
        Me.uchkTEL_PRIV.Text = "Telefon privat"
        '
        'uchkFAX
        '
        Me.uchkFAX.iBSMerkmal01 = Nothing
        Me.uchkFAX.iBSMerkmal02 = Nothing
        Me.uchkFAX.Location = New System.Drawing.Point(155, 28)
        Me.uchkFAX.Name = "uchkFAX"
        Me.uchkFAX.Size = New System.Drawing.Size(120, 20)
        Me.uchkFAX.TabIndex = 1
        Me.uchkFAX.Text = "Fax"
        '
        'uchkTEL
        '
        Me.uchkTEL.iBSMerkmal01 = Nothing
        Me.uchkTEL.iBSMerkmal02 = Nothing
        Me.uchkTEL.Location = New System.Drawing.Point(29, 28)
        Me.uchkTEL.Name = "uchkTEL"
        Me.uchkTEL.Size = New System.Drawing.Size(120, 20)
        Me.uchkTEL.TabIndex = 0
        Me.uchkTEL.Text = "Telefon"
        '
        'uchkMitLeerstelle
        '
        Me.uchkMitLeerstelle.iBSMerkmal01 = Nothing
        Me.uchkMitLeerstelle.iBSMerkmal02 = Nothing
        Me.uchkMitLeerstelle.Location = New System.Drawing.Point(197, 66)
        Me.uchkMitLeerstelle.Name = "uchkMitLeerstelle"
        Me.uchkMitLeerstelle.Size = New System.Drawing.Size(110, 20)
        Me.uchkMitLeerstelle.TabIndex = 10
        Me.uchkMitLeerstelle.Text = "plus Leerstelle"
        '
        'uteErsetzenDurch
        '
        Me.uteErsetzenDurch.iBSAutoSelect = False
        Me.uteErsetzenDurch.iBSFNr = 0
        Me.uteErsetzenDurch.iBSMerkmal01 = Nothing
        Me.uteErsetzenDurch.iBSMerkmal02 = Nothing
        Me.uteErsetzenDurch.iBSPruefStatus = Nothing
        Me.uteErsetzenDurch.iBSSMOD_ok = False
        Me.uteErsetzenDurch.Location = New System.Drawing.Point(133, 65)
        Me.uteErsetzenDurch.Name = "uteErsetzenDurch"
        Me.uteErsetzenDurch.Size = New System.Drawing.Size(58, 21)
        Me.uteErsetzenDurch.TabIndex = 6
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(26, 69)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(101, 13)
        Me.IBSLabel2.TabIndex = 7
        Me.IBSLabel2.Text = "dann ersetzen duch"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(130, 89)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel3.TabIndex = 9
        Me.IBSLabel3.Text = "(z.B. +49)"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(697, 441)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Ersetzen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.IBSLabel1)
        Me.GroupBox2.Controls.Add(Me.uosWas)
        Me.GroupBox2.Controls.Add(Me.uchkMitLeerstelle)
        Me.GroupBox2.Controls.Add(Me.uteErsetzenDurch)
        Me.GroupBox2.Controls.Add(Me.IBSLabel3)
        Me.GroupBox2.Controls.Add(Me.IBSLabel2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 286)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(337, 149)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.uchkAP_HANDY)
        Me.GroupBox3.Controls.Add(Me.uchkAP_PRIVAT)
        Me.GroupBox3.Controls.Add(Me.uchkAP_FAX)
        Me.GroupBox3.Controls.Add(Me.uchkAP_TEL)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 155)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(337, 125)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Felder von Ansprechpartnern"
        '
        'uchkAP_HANDY
        '
        Me.uchkAP_HANDY.iBSMerkmal01 = Nothing
        Me.uchkAP_HANDY.iBSMerkmal02 = Nothing
        Me.uchkAP_HANDY.Location = New System.Drawing.Point(29, 86)
        Me.uchkAP_HANDY.Name = "uchkAP_HANDY"
        Me.uchkAP_HANDY.Size = New System.Drawing.Size(120, 20)
        Me.uchkAP_HANDY.TabIndex = 8
        Me.uchkAP_HANDY.Text = "Handy 1"
        '
        'uchkAP_PRIVAT
        '
        Me.uchkAP_PRIVAT.iBSMerkmal01 = Nothing
        Me.uchkAP_PRIVAT.iBSMerkmal02 = Nothing
        Me.uchkAP_PRIVAT.Location = New System.Drawing.Point(29, 60)
        Me.uchkAP_PRIVAT.Name = "uchkAP_PRIVAT"
        Me.uchkAP_PRIVAT.Size = New System.Drawing.Size(120, 20)
        Me.uchkAP_PRIVAT.TabIndex = 7
        Me.uchkAP_PRIVAT.Text = "Telefon privat"
        '
        'uchkAP_FAX
        '
        Me.uchkAP_FAX.iBSMerkmal01 = Nothing
        Me.uchkAP_FAX.iBSMerkmal02 = Nothing
        Me.uchkAP_FAX.Location = New System.Drawing.Point(155, 34)
        Me.uchkAP_FAX.Name = "uchkAP_FAX"
        Me.uchkAP_FAX.Size = New System.Drawing.Size(120, 20)
        Me.uchkAP_FAX.TabIndex = 6
        Me.uchkAP_FAX.Text = "Fax"
        '
        'uchkAP_TEL
        '
        Me.uchkAP_TEL.iBSMerkmal01 = Nothing
        Me.uchkAP_TEL.iBSMerkmal02 = Nothing
        Me.uchkAP_TEL.Location = New System.Drawing.Point(29, 34)
        Me.uchkAP_TEL.Name = "uchkAP_TEL"
        Me.uchkAP_TEL.Size = New System.Drawing.Size(120, 20)
        Me.uchkAP_TEL.TabIndex = 5
        Me.uchkAP_TEL.Text = "Telefon"
        '
        'uosWas
        '
        Me.uosWas.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosWas.iBSHilfe_Einsprung = Nothing
        Me.uosWas.iBSMerkmal01 = Nothing
        Me.uosWas.iBSMerkmal02 = Nothing
        ValueListItem2.DataValue = "0"
        ValueListItem2.DisplayText = "'0'"
        ValueListItem1.DataValue = "+49"
        ValueListItem1.DisplayText = "'+49'"
        Me.uosWas.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem2, ValueListItem1})
        Me.uosWas.ItemSpacingHorizontal = 20
        Me.uosWas.ItemSpacingVertical = 8
        Me.uosWas.Location = New System.Drawing.Point(151, 24)
        Me.uosWas.Name = "uosWas"
        Me.uosWas.Size = New System.Drawing.Size(153, 22)
        Me.uosWas.TabIndex = 11
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(26, 28)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(119, 13)
        Me.IBSLabel1.TabIndex = 12
        Me.IBSLabel1.Text = "Die Nummer beginnt mit"
        '
        'GLADRESSENINTERNATIONAL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 493)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ugAdressen)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENINTERNATIONAL"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Telefon/Fax von angezeigten Adressen internationalisieren"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugAdressen, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uchkHANDY2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkHANDY1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkTEL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkTEL_PRIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkFAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkTEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMitLeerstelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteErsetzenDurch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.uchkAP_HANDY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkAP_PRIVAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkAP_FAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkAP_TEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosWas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugAdressen As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uchkTEL As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkHANDY2 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkHANDY1 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkTEL2 As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkTEL_PRIV As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkFAX As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteErsetzenDurch As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents uchkMitLeerstelle As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents uchkAP_HANDY As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkAP_PRIVAT As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkAP_FAX As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkAP_TEL As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uosWas As CYLARIA.ENTW.iBS.iBSuOptionSet
End Class
