<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRA00001BEZEICHNUNG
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRA00001BEZEICHNUNG))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.uosFunktion = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteBEZNR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBEZNR_LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor
        CType(Me.uosFunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZNR_LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(736, 96)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Ändern"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(655, 96)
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
        'uosFunktion
        '
        Me.uosFunktion.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosFunktion.iBSHilfe_Einsprung = Nothing
        Me.uosFunktion.iBSMerkmal01 = Nothing
        Me.uosFunktion.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = ""
        ValueListItem1.DisplayText = "anstelle der Bezeichnung"
        ValueListItem2.DataValue = "&"
        ValueListItem2.DisplayText = "an die Bezeichnung hinten anhängen"
        ValueListItem3.DataValue = "$"
        ValueListItem3.DisplayText = "an die Bezeichnung vorne anhängen"
        Me.uosFunktion.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosFunktion.ItemSpacingVertical = 10
        Me.uosFunktion.Location = New System.Drawing.Point(12, 12)
        Me.uosFunktion.Name = "uosFunktion"
        Me.uosFunktion.Size = New System.Drawing.Size(238, 90)
        Me.uosFunktion.TabIndex = 0
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(303, 26)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(63, 13)
        Me.IBSLabel1.TabIndex = 6
        Me.IBSLabel1.Text = "Bezeichung"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(303, 61)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(28, 13)
        Me.IBSLabel2.TabIndex = 7
        Me.IBSLabel2.Text = "Text"
        '
        'uteBEZNR
        '
        Me.uteBEZNR.iBSAutoSelect = False
        Me.uteBEZNR.iBSFNr = 0
        Me.uteBEZNR.iBSMerkmal01 = Nothing
        Me.uteBEZNR.iBSMerkmal02 = Nothing
        Me.uteBEZNR.iBSPruefStatus = Nothing
        Me.uteBEZNR.iBSSMOD_ok = False
        Me.uteBEZNR.Location = New System.Drawing.Point(372, 22)
        Me.uteBEZNR.MaxLength = 80
        Me.uteBEZNR.Name = "uteBEZNR"
        Me.uteBEZNR.ReadOnly = True
        Me.uteBEZNR.Size = New System.Drawing.Size(439, 21)
        Me.uteBEZNR.TabIndex = 8
        Me.uteBEZNR.TabStop = False
        '
        'uteBEZNR_LANG
        '
        Me.uteBEZNR_LANG.iBSAutoSelect = False
        Me.uteBEZNR_LANG.iBSFNr = 0
        Me.uteBEZNR_LANG.iBSMerkmal01 = Nothing
        Me.uteBEZNR_LANG.iBSMerkmal02 = Nothing
        Me.uteBEZNR_LANG.iBSPruefStatus = Nothing
        Me.uteBEZNR_LANG.iBSSMOD_ok = False
        Me.uteBEZNR_LANG.Location = New System.Drawing.Point(372, 57)
        Me.uteBEZNR_LANG.MaxLength = 79
        Me.uteBEZNR_LANG.Name = "uteBEZNR_LANG"
        Me.uteBEZNR_LANG.Size = New System.Drawing.Size(439, 21)
        Me.uteBEZNR_LANG.TabIndex = 1
        '
        'DRA00001BEZEICHNUNG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(823, 148)
        Me.Controls.Add(Me.uteBEZNR_LANG)
        Me.Controls.Add(Me.uteBEZNR)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.uosFunktion)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DRA00001BEZEICHNUNG"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Bezeichnung einer Druckdatei ändern"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.uosFunktion, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.uteBEZNR, 0)
        Me.Controls.SetChildIndex(Me.uteBEZNR_LANG, 0)
        CType(Me.uosFunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZNR_LANG, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents uosFunktion As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBEZNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBEZNR_LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
