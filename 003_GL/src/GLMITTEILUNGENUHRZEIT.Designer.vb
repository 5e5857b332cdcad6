<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLMITTEILUNGENUHRZEIT
  Inherits System.Windows.Forms.Form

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLMITTEILUNGENUHRZEIT))
    Me.btnEnde = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
    Me.mnuPGM = New System.Windows.Forms.MenuStrip()
    Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
    Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
    Me.Label1 = New System.Windows.Forms.Label()
    Me.udteERINNERUNG_AB = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
    Me.mnuPGM.SuspendLayout()
    CType(Me.udteERINNERUNG_AB, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnEnde
    '
    Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnEnde.Location = New System.Drawing.Point(15, 54)
    Me.btnEnde.Name = "btnEnde"
    Me.btnEnde.Size = New System.Drawing.Size(100, 23)
    Me.btnEnde.TabIndex = 2
    Me.btnEnde.TabStop = False
    Me.btnEnde.Text = "Ende"
    Me.btnEnde.UseVisualStyleBackColor = True
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(128, 54)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(100, 23)
    Me.btnOK.TabIndex = 1
    Me.btnOK.TabStop = False
    Me.btnOK.Text = "OK"
    Me.btnOK.UseVisualStyleBackColor = True
    '
    'UltraTabPageControl2
    '
    Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
    Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
    Me.UltraTabPageControl2.Size = New System.Drawing.Size(968, 627)
    '
    'mnuPGM
    '
    Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
    Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
    Me.mnuPGM.Name = "mnuPGM"
    Me.mnuPGM.Size = New System.Drawing.Size(247, 24)
    Me.mnuPGM.TabIndex = 140
    Me.mnuPGM.Text = "mnuPGM"
    '
    'tsmiFZ
    '
    Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
    Me.tsmiFZ.Name = "tsmiFZ"
    Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
    Me.tsmiFZ.Text = "?"
    '
    'tsmiFZHilfe
    '
    Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
    Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
    Me.tsmiFZHilfe.Size = New System.Drawing.Size(125, 22)
    Me.tsmiFZHilfe.Text = "Hilfe"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 31)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(73, 13)
    Me.Label1.TabIndex = 143
    Me.Label1.Text = "Erinnerung ab"
    '
    'udteERINNERUNG_AB
    '
    Me.udteERINNERUNG_AB.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
    Me.udteERINNERUNG_AB.FormatString = "dd.MM.yyyy HH:mm"
    Me.udteERINNERUNG_AB.iBSAutoSelect = True
    Me.udteERINNERUNG_AB.iBSFNr = 0
    Me.udteERINNERUNG_AB.iBSMerkmal01 = Nothing
    Me.udteERINNERUNG_AB.iBSMerkmal02 = Nothing
    Me.udteERINNERUNG_AB.iBSPruefStatus = Nothing
    Me.udteERINNERUNG_AB.iBSSMOD_ok = False
    Me.udteERINNERUNG_AB.Location = New System.Drawing.Point(91, 27)
    Me.udteERINNERUNG_AB.MaskInput = "{LOC}dd.mm.yyyy hh:mm"
    Me.udteERINNERUNG_AB.Name = "udteERINNERUNG_AB"
    Me.udteERINNERUNG_AB.Size = New System.Drawing.Size(137, 21)
    Me.udteERINNERUNG_AB.TabIndex = 0
    '
    'GLMITTEILUNGENUHRZEIT
    '
    Me.ClientSize = New System.Drawing.Size(247, 94)
    Me.Controls.Add(Me.udteERINNERUNG_AB)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.mnuPGM)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.btnEnde)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.Name = "GLMITTEILUNGENUHRZEIT"
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "'Erinnerung ab' ändern"
    Me.mnuPGM.ResumeLayout(False)
    Me.mnuPGM.PerformLayout()
    CType(Me.udteERINNERUNG_AB, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnEnde As System.Windows.Forms.Button
  Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
  Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents udteERINNERUNG_AB As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
End Class
