<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PLASCH
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.Splitter = New System.Windows.Forms.SplitContainer()
        Me.GB_OPT = New System.Windows.Forms.GroupBox()
        Me.CB_CENTER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSuTextEditor1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSCheckBox6 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.CB_ANI_E = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_OPT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_ZEIT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_TON = New CYLARIA.ENTW.iBS.iBSCheckBox()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel1.SuspendLayout()
        Me.Splitter.Panel2.SuspendLayout()
        Me.Splitter.SuspendLayout()
        Me.GB_OPT.SuspendLayout()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UPB
        '
        Me.UPB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UPB.Location = New System.Drawing.Point(0, 0)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(380, 35)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'Splitter
        '
        Me.Splitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter.Location = New System.Drawing.Point(0, 0)
        Me.Splitter.Name = "Splitter"
        '
        'Splitter.Panel1
        '
        Me.Splitter.Panel1.Controls.Add(Me.GB_OPT)
        Me.Splitter.Panel1.Controls.Add(Me.UPB)
        '
        'Splitter.Panel2
        '
        Me.Splitter.Panel2.Controls.Add(Me.B_OPT)
        Me.Splitter.Size = New System.Drawing.Size(438, 35)
        Me.Splitter.SplitterDistance = 380
        Me.Splitter.TabIndex = 332
        Me.Splitter.TabStop = False
        '
        'GB_OPT
        '
        Me.GB_OPT.Controls.Add(Me.CB_TON)
        Me.GB_OPT.Controls.Add(Me.CB_ZEIT)
        Me.GB_OPT.Controls.Add(Me.CB_CENTER)
        Me.GB_OPT.Controls.Add(Me.IBSuTextEditor1)
        Me.GB_OPT.Controls.Add(Me.IBSCheckBox6)
        Me.GB_OPT.Controls.Add(Me.RichTextBox1)
        Me.GB_OPT.Controls.Add(Me.CB_ANI_E)
        Me.GB_OPT.Location = New System.Drawing.Point(96, 9)
        Me.GB_OPT.Name = "GB_OPT"
        Me.GB_OPT.Size = New System.Drawing.Size(230, 20)
        Me.GB_OPT.TabIndex = 881
        Me.GB_OPT.TabStop = False
        Me.GB_OPT.Text = "Optionen"
        Me.GB_OPT.Visible = False
        '
        'CB_CENTER
        '
        Me.CB_CENTER.iBSMerkmal01 = Nothing
        Me.CB_CENTER.iBSMerkmal02 = Nothing
        Me.CB_CENTER.Location = New System.Drawing.Point(14, 45)
        Me.CB_CENTER.Name = "CB_CENTER"
        Me.CB_CENTER.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_CENTER.Size = New System.Drawing.Size(200, 25)
        Me.CB_CENTER.TabIndex = 457
        Me.CB_CENTER.Text = "Immer Zentriert anzeigen"
        Me.CB_CENTER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_CENTER.UseVisualStyleBackColor = True
        '
        'IBSuTextEditor1
        '
        Me.IBSuTextEditor1.AutoSize = False
        Me.IBSuTextEditor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSuTextEditor1.iBSAutoSelect = False
        Me.IBSuTextEditor1.iBSFNr = 0
        Me.IBSuTextEditor1.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor1.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor1.iBSPruefStatus = Nothing
        Me.IBSuTextEditor1.iBSSMOD_ok = False
        Me.IBSuTextEditor1.Location = New System.Drawing.Point(661, 16)
        Me.IBSuTextEditor1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor1.MaxLength = 255
        Me.IBSuTextEditor1.Name = "IBSuTextEditor1"
        Me.IBSuTextEditor1.Size = New System.Drawing.Size(309, 25)
        Me.IBSuTextEditor1.TabIndex = 456
        Me.IBSuTextEditor1.WordWrap = False
        '
        'IBSCheckBox6
        '
        Me.IBSCheckBox6.iBSMerkmal01 = Nothing
        Me.IBSCheckBox6.iBSMerkmal02 = Nothing
        Me.IBSCheckBox6.Location = New System.Drawing.Point(564, 16)
        Me.IBSCheckBox6.Name = "IBSCheckBox6"
        Me.IBSCheckBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.IBSCheckBox6.Size = New System.Drawing.Size(96, 25)
        Me.IBSCheckBox6.TabIndex = 54
        Me.IBSCheckBox6.Text = "Bauakte"
        Me.IBSCheckBox6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IBSCheckBox6.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(461, 15)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(64, 24)
        Me.RichTextBox1.TabIndex = 4
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'CB_ANI_E
        '
        Me.CB_ANI_E.iBSMerkmal01 = Nothing
        Me.CB_ANI_E.iBSMerkmal02 = Nothing
        Me.CB_ANI_E.Location = New System.Drawing.Point(14, 20)
        Me.CB_ANI_E.Name = "CB_ANI_E"
        Me.CB_ANI_E.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ANI_E.Size = New System.Drawing.Size(200, 25)
        Me.CB_ANI_E.TabIndex = 25
        Me.CB_ANI_E.Text = "Animation bei Ende"
        Me.CB_ANI_E.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ANI_E.UseVisualStyleBackColor = True
        '
        'B_OPT
        '
        Me.B_OPT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.B_OPT.Image = My.Resources.Resources.apps_16
        Me.B_OPT.Location = New System.Drawing.Point(0, 0)
        Me.B_OPT.Name = "B_OPT"
        Me.B_OPT.Size = New System.Drawing.Size(54, 35)
        Me.B_OPT.TabIndex = 9
        Me.B_OPT.UseVisualStyleBackColor = True
        '
        'CB_ZEIT
        '
        Me.CB_ZEIT.iBSMerkmal01 = Nothing
        Me.CB_ZEIT.iBSMerkmal02 = Nothing
        Me.CB_ZEIT.Location = New System.Drawing.Point(14, 70)
        Me.CB_ZEIT.Name = "CB_ZEIT"
        Me.CB_ZEIT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZEIT.Size = New System.Drawing.Size(200, 25)
        Me.CB_ZEIT.TabIndex = 458
        Me.CB_ZEIT.Text = "Zeitverzögerung aktivieren"
        Me.CB_ZEIT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ZEIT.UseVisualStyleBackColor = True
        '
        'CB_TON
        '
        Me.CB_TON.iBSMerkmal01 = Nothing
        Me.CB_TON.iBSMerkmal02 = Nothing
        Me.CB_TON.Location = New System.Drawing.Point(14, 95)
        Me.CB_TON.Name = "CB_TON"
        Me.CB_TON.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_TON.Size = New System.Drawing.Size(200, 25)
        Me.CB_TON.TabIndex = 459
        Me.CB_TON.Text = "Multimedia"
        Me.CB_TON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_TON.UseVisualStyleBackColor = True
        '
        'PLASCH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(438, 35)
        Me.Controls.Add(Me.Splitter)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PLASCH"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Plasch"
        Me.TopMost = True
        Me.Splitter.Panel1.ResumeLayout(False)
        Me.Splitter.Panel2.ResumeLayout(False)
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.ResumeLayout(False)
        Me.GB_OPT.ResumeLayout(False)
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents Splitter As SplitContainer
    Friend WithEvents B_OPT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_OPT As GroupBox
    Friend WithEvents IBSuTextEditor1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSCheckBox6 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents CB_ANI_E As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_CENTER As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_ZEIT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_TON As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
