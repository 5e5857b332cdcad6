<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLLIZENZ
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLLIZENZ))
        Me.Label2 = New System.Windows.Forms.Label
        Me.uteProgramm = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnEnde = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.uteKundenKuerzel = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label3 = New System.Windows.Forms.Label
        Me.uteFunktion = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label4 = New System.Windows.Forms.Label
        Me.uteLizenz = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.udteGueltigBis = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.Label5 = New System.Windows.Forms.Label
        Me.ugLizenz = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.tsmiFKT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFKTEinlesen = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.uteProgramm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        CType(Me.uteKundenKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteLizenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteGueltigBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugLizenz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Programm"
        '
        'uteProgramm
        '
        Me.uteProgramm.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteProgramm.Location = New System.Drawing.Point(90, 54)
        Me.uteProgramm.MaxLength = 20
        Me.uteProgramm.Name = "uteProgramm"
        Me.uteProgramm.Size = New System.Drawing.Size(207, 21)
        Me.uteProgramm.TabIndex = 0
        '
        'btnEnde
        '
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(90, 177)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(100, 23)
        Me.btnEnde.TabIndex = 5
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(197, 177)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 23)
        Me.btnOK.TabIndex = 4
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFKT, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(784, 24)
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
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Kundenkürzel"
        '
        'uteKundenKuerzel
        '
        Me.uteKundenKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteKundenKuerzel.Location = New System.Drawing.Point(90, 27)
        Me.uteKundenKuerzel.MaxLength = 35
        Me.uteKundenKuerzel.Name = "uteKundenKuerzel"
        Me.uteKundenKuerzel.ReadOnly = True
        Me.uteKundenKuerzel.Size = New System.Drawing.Size(207, 21)
        Me.uteKundenKuerzel.TabIndex = 142
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 145
        Me.Label3.Text = "Funktion"
        '
        'uteFunktion
        '
        Me.uteFunktion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteFunktion.Location = New System.Drawing.Point(90, 81)
        Me.uteFunktion.MaxLength = 20
        Me.uteFunktion.Name = "uteFunktion"
        Me.uteFunktion.Size = New System.Drawing.Size(207, 21)
        Me.uteFunktion.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 147
        Me.Label4.Text = "Lizenz-Nr."
        '
        'uteLizenz
        '
        Me.uteLizenz.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteLizenz.Location = New System.Drawing.Point(90, 135)
        Me.uteLizenz.MaxLength = 100
        Me.uteLizenz.Name = "uteLizenz"
        Me.uteLizenz.Size = New System.Drawing.Size(207, 21)
        Me.uteLizenz.TabIndex = 3
        '
        'udteGueltigBis
        '
        Me.udteGueltigBis.DateTime = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.udteGueltigBis.FormatString = "dd.MM.yyyy"
        Me.udteGueltigBis.Location = New System.Drawing.Point(90, 108)
        Me.udteGueltigBis.MaskInput = "dd.mm.yyyy"
        Me.udteGueltigBis.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.udteGueltigBis.Name = "udteGueltigBis"
        Me.udteGueltigBis.Nullable = False
        Me.udteGueltigBis.Size = New System.Drawing.Size(207, 21)
        Me.udteGueltigBis.TabIndex = 2
        Me.udteGueltigBis.Value = New Date(2099, 12, 31, 0, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 149
        Me.Label5.Text = "gültig bis"
        '
        'ugLizenz
        '
        Me.ugLizenz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugLizenz.Location = New System.Drawing.Point(303, 27)
        Me.ugLizenz.Name = "ugLizenz"
        Me.ugLizenz.Size = New System.Drawing.Size(469, 173)
        Me.ugLizenz.TabIndex = 150
        Me.ugLizenz.TabStop = False
        '
        'tsmiFKT
        '
        Me.tsmiFKT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFKTEinlesen})
        Me.tsmiFKT.Name = "tsmiFKT"
        Me.tsmiFKT.Size = New System.Drawing.Size(60, 20)
        Me.tsmiFKT.Text = "Funktion"
        '
        'tsmiFKTEinlesen
        '
        Me.tsmiFKTEinlesen.Name = "tsmiFKTEinlesen"
        Me.tsmiFKTEinlesen.Size = New System.Drawing.Size(204, 22)
        Me.tsmiFKTEinlesen.Text = "Lizenz aus Datei Einlesen"
        '
        'GLLIZENZ
        '
        Me.ClientSize = New System.Drawing.Size(784, 212)
        Me.Controls.Add(Me.ugLizenz)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.udteGueltigBis)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.uteLizenz)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uteFunktion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uteKundenKuerzel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uteProgramm)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GLLIZENZ"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lizenzen verwalten"
        CType(Me.uteProgramm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.uteKundenKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteLizenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteGueltigBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugLizenz, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents uteProgramm As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uteKundenKuerzel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uteFunktion As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uteLizenz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents udteGueltigBis As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ugLizenz As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents tsmiFKT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFKTEinlesen As System.Windows.Forms.ToolStripMenuItem
End Class
