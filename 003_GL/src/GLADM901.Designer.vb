<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADM901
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
        Me.components = New System.ComponentModel.Container()
        Dim CellAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RowAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.txtLFD_NRAktuell = New System.Windows.Forms.TextBox()
        Me.lblLFD_NRAktuell = New System.Windows.Forms.Label()
        Me.lblLFD_NRNeu = New System.Windows.Forms.Label()
        Me.txtLFD_NRNeu = New System.Windows.Forms.TextBox()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblMEN_STUFE = New System.Windows.Forms.Label()
        Me.ucboMEN_STUFE = New Infragistics.Win.UltraWinGrid.UltraCombo()
        CType(Me.ucboMEN_STUFE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.Location = New System.Drawing.Point(287, 44)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.Text = "Abbruch"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(368, 44)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'txtLFD_NRAktuell
        '
        Me.txtLFD_NRAktuell.Location = New System.Drawing.Point(101, 46)
        Me.txtLFD_NRAktuell.MaxLength = 3
        Me.txtLFD_NRAktuell.Name = "txtLFD_NRAktuell"
        Me.txtLFD_NRAktuell.ReadOnly = True
        Me.txtLFD_NRAktuell.Size = New System.Drawing.Size(41, 20)
        Me.txtLFD_NRAktuell.TabIndex = 2
        Me.txtLFD_NRAktuell.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLFD_NRAktuell
        '
        Me.lblLFD_NRAktuell.AutoSize = True
        Me.lblLFD_NRAktuell.Location = New System.Drawing.Point(16, 49)
        Me.lblLFD_NRAktuell.Name = "lblLFD_NRAktuell"
        Me.lblLFD_NRAktuell.Size = New System.Drawing.Size(79, 13)
        Me.lblLFD_NRAktuell.TabIndex = 3
        Me.lblLFD_NRAktuell.Text = "Aktuelle lfd. Nr."
        '
        'lblLFD_NRNeu
        '
        Me.lblLFD_NRNeu.AutoSize = True
        Me.lblLFD_NRNeu.Location = New System.Drawing.Point(148, 49)
        Me.lblLFD_NRNeu.Name = "lblLFD_NRNeu"
        Me.lblLFD_NRNeu.Size = New System.Drawing.Size(67, 13)
        Me.lblLFD_NRNeu.TabIndex = 5
        Me.lblLFD_NRNeu.Text = "Neue lfd. Nr."
        '
        'txtLFD_NRNeu
        '
        Me.txtLFD_NRNeu.Location = New System.Drawing.Point(221, 46)
        Me.txtLFD_NRNeu.MaxLength = 3
        Me.txtLFD_NRNeu.Name = "txtLFD_NRNeu"
        Me.txtLFD_NRNeu.Size = New System.Drawing.Size(41, 20)
        Me.txtLFD_NRNeu.TabIndex = 0
        Me.txtLFD_NRNeu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMEN_STUFE
        '
        Me.lblMEN_STUFE.AutoSize = True
        Me.lblMEN_STUFE.Location = New System.Drawing.Point(16, 16)
        Me.lblMEN_STUFE.Name = "lblMEN_STUFE"
        Me.lblMEN_STUFE.Size = New System.Drawing.Size(46, 13)
        Me.lblMEN_STUFE.TabIndex = 7
        Me.lblMEN_STUFE.Text = "In Menü"
        '
        'ucboMEN_STUFE
        '
        Me.ucboMEN_STUFE.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboMEN_STUFE.DisplayLayout.MaxRowScrollRegions = 1
        CellAppearance1.TextVAlignAsString = "Middle"
        Me.ucboMEN_STUFE.DisplayLayout.Override.CellAppearance = CellAppearance1
        RowAppearance1.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.ucboMEN_STUFE.DisplayLayout.Override.RowAppearance = RowAppearance1
        Me.ucboMEN_STUFE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ucboMEN_STUFE.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboMEN_STUFE.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ucboMEN_STUFE.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.ucboMEN_STUFE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ucboMEN_STUFE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboMEN_STUFE.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboMEN_STUFE.Location = New System.Drawing.Point(101, 12)
        Me.ucboMEN_STUFE.Name = "ucboMEN_STUFE"
        Me.ucboMEN_STUFE.Size = New System.Drawing.Size(161, 22)
        Me.ucboMEN_STUFE.TabIndex = 8
        '
        'GLADM901
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 79)
        Me.ControlBox = False
        Me.Controls.Add(Me.ucboMEN_STUFE)
        Me.Controls.Add(Me.lblMEN_STUFE)
        Me.Controls.Add(Me.lblLFD_NRNeu)
        Me.Controls.Add(Me.txtLFD_NRNeu)
        Me.Controls.Add(Me.lblLFD_NRAktuell)
        Me.Controls.Add(Me.txtLFD_NRAktuell)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnEnde)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "GLADM901"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.ucboMEN_STUFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents txtLFD_NRAktuell As System.Windows.Forms.TextBox
    Friend WithEvents lblLFD_NRAktuell As System.Windows.Forms.Label
    Friend WithEvents lblLFD_NRNeu As System.Windows.Forms.Label
    Friend WithEvents txtLFD_NRNeu As System.Windows.Forms.TextBox
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents lblMEN_STUFE As System.Windows.Forms.Label
    Friend WithEvents ucboMEN_STUFE As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
