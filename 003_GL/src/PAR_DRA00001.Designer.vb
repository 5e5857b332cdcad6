<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PAR_DRA00001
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PAR_DRA00001))
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uchkLinien = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkRahmen = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uchkGroesse = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkMitSekunden = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uchkLinien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkRahmen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uchkGroesse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMitSekunden, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(542, 232)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 2
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(461, 232)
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
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uchkLinien)
        Me.GroupBox1.Controls.Add(Me.uchkRahmen)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 121)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(624, 105)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anzeige 'Druckdatei aus Uniface'"
        '
        'uchkLinien
        '
        Me.uchkLinien.iBSMerkmal01 = Nothing
        Me.uchkLinien.iBSMerkmal02 = Nothing
        Me.uchkLinien.Location = New System.Drawing.Point(26, 60)
        Me.uchkLinien.Name = "uchkLinien"
        Me.uchkLinien.Size = New System.Drawing.Size(120, 20)
        Me.uchkLinien.TabIndex = 1
        Me.uchkLinien.Text = "Linien zeichnen"
        '
        'uchkRahmen
        '
        Me.uchkRahmen.iBSMerkmal01 = Nothing
        Me.uchkRahmen.iBSMerkmal02 = Nothing
        Me.uchkRahmen.Location = New System.Drawing.Point(26, 34)
        Me.uchkRahmen.Name = "uchkRahmen"
        Me.uchkRahmen.Size = New System.Drawing.Size(120, 20)
        Me.uchkRahmen.TabIndex = 0
        Me.uchkRahmen.Text = "Rahmen zeichnen"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.uchkMitSekunden)
        Me.GroupBox2.Controls.Add(Me.uchkGroesse)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(624, 112)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Anzeige 'Verwaltung Drucklisten'"
        '
        'uchkGroesse
        '
        Me.uchkGroesse.iBSMerkmal01 = Nothing
        Me.uchkGroesse.iBSMerkmal02 = Nothing
        Me.uchkGroesse.Location = New System.Drawing.Point(26, 34)
        Me.uchkGroesse.Name = "uchkGroesse"
        Me.uchkGroesse.Size = New System.Drawing.Size(249, 20)
        Me.uchkGroesse.TabIndex = 0
        Me.uchkGroesse.Text = "Größe (KB) der Druckdateien anzeigen"
        '
        'uchkMitSekunden
        '
        Me.uchkMitSekunden.iBSMerkmal01 = Nothing
        Me.uchkMitSekunden.iBSMerkmal02 = Nothing
        Me.uchkMitSekunden.Location = New System.Drawing.Point(26, 69)
        Me.uchkMitSekunden.Name = "uchkMitSekunden"
        Me.uchkMitSekunden.Size = New System.Drawing.Size(249, 20)
        Me.uchkMitSekunden.TabIndex = 1
        Me.uchkMitSekunden.Text = "Beginn und Ende mit Sekunden anzeigen"
        '
        'PAR_DRA00001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 284)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnSpeichern)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PAR_DRA00001"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerbezogener Programmparameter Druck-Verwaltung"
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uchkLinien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkRahmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.uchkGroesse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMitSekunden, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents uchkRahmen As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkLinien As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uchkGroesse As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkMitSekunden As CYLARIA.ENTW.iBS.iBSuCheckEditor

End Class
