<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLDisplay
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim lblDetailAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLDisplay))
        Me.uteDetail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uteAktion = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lplAktion = New Infragistics.Win.Misc.UltraLabel()
        Me.ugrpAnzeige = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblDetail = New Infragistics.Win.Misc.UltraLabel()
        Me.chkAbbruch = New System.Windows.Forms.CheckBox()
        Me.lblMitteilung = New System.Windows.Forms.Label()
        CType(Me.uteDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpAnzeige.SuspendLayout()
        Me.SuspendLayout()
        '
        'uteDetail
        '
        Me.uteDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteDetail.Location = New System.Drawing.Point(67, 38)
        Me.uteDetail.Name = "uteDetail"
        Me.uteDetail.ReadOnly = True
        Me.uteDetail.Size = New System.Drawing.Size(321, 21)
        Me.uteDetail.TabIndex = 0
        '
        'uteAktion
        '
        Me.uteAktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteAktion.Location = New System.Drawing.Point(67, 11)
        Me.uteAktion.Name = "uteAktion"
        Me.uteAktion.ReadOnly = True
        Me.uteAktion.Size = New System.Drawing.Size(321, 21)
        Me.uteAktion.TabIndex = 1
        '
        'lplAktion
        '
        Appearance2.TextHAlignAsString = "Left"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lplAktion.Appearance = Appearance2
        Me.lplAktion.Location = New System.Drawing.Point(6, 11)
        Me.lplAktion.Name = "lplAktion"
        Me.lplAktion.Size = New System.Drawing.Size(55, 23)
        Me.lplAktion.TabIndex = 2
        Me.lplAktion.Text = "Aktivität"
        '
        'ugrpAnzeige
        '
        Me.ugrpAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugrpAnzeige.BorderStyle = CType(8, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.ugrpAnzeige.Controls.Add(Me.lblDetail)
        Me.ugrpAnzeige.Controls.Add(Me.lplAktion)
        Me.ugrpAnzeige.Controls.Add(Me.uteDetail)
        Me.ugrpAnzeige.Controls.Add(Me.uteAktion)
        Me.ugrpAnzeige.Location = New System.Drawing.Point(3, 2)
        Me.ugrpAnzeige.Name = "ugrpAnzeige"
        Me.ugrpAnzeige.Size = New System.Drawing.Size(401, 78)
        Me.ugrpAnzeige.TabIndex = 3
        '
        'lblDetail
        '
        lblDetailAppearance.TextHAlignAsString = "Left"
        lblDetailAppearance.TextVAlignAsString = "Middle"
        Me.lblDetail.Appearance = lblDetailAppearance
        Me.lblDetail.Location = New System.Drawing.Point(6, 36)
        Me.lblDetail.Name = "lblDetail"
        Me.lblDetail.Size = New System.Drawing.Size(55, 23)
        Me.lblDetail.TabIndex = 3
        Me.lblDetail.Text = "Detail"
        '
        'chkAbbruch
        '
        Me.chkAbbruch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAbbruch.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAbbruch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAbbruch.Location = New System.Drawing.Point(410, 2)
        Me.chkAbbruch.Name = "chkAbbruch"
        Me.chkAbbruch.Size = New System.Drawing.Size(78, 78)
        Me.chkAbbruch.TabIndex = 4
        Me.chkAbbruch.Text = "Abbruch"
        Me.chkAbbruch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAbbruch.UseVisualStyleBackColor = True
        '
        'lblMitteilung
        '
        Me.lblMitteilung.Location = New System.Drawing.Point(410, 2)
        Me.lblMitteilung.Name = "lblMitteilung"
        Me.lblMitteilung.Size = New System.Drawing.Size(78, 78)
        Me.lblMitteilung.TabIndex = 5
        Me.lblMitteilung.Text = "Warte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "auf" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Abbruch"
        Me.lblMitteilung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMitteilung.Visible = False
        '
        'GLDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 83)
        Me.Controls.Add(Me.chkAbbruch)
        Me.Controls.Add(Me.ugrpAnzeige)
        Me.Controls.Add(Me.lblMitteilung)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "GLDisplay"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        CType(Me.uteDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpAnzeige.ResumeLayout(False)
        Me.ugrpAnzeige.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lplAktion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ugrpAnzeige As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblDetail As Infragistics.Win.Misc.UltraLabel
    Public WithEvents uteDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents uteAktion As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents chkAbbruch As System.Windows.Forms.CheckBox
    Friend WithEvents lblMitteilung As System.Windows.Forms.Label
End Class
