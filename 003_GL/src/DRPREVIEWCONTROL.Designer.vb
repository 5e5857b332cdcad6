<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRPREVIEWCONTROL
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
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("NEU")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRPREVIEWCONTROL))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.llpcPGM = New combit.Reporting.ListLabelPreviewControl(Me.components)
        Me.ucboVorlagenName = New CYLARIA.ENTW.iBS.iBSuCombo()
        CType(Me.ucboVorlagenName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(761, 660)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(680, 660)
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
        'llpcPGM
        '
        Me.llpcPGM.AllowRbuttonUsage = True
        Me.llpcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llpcPGM.BackColor = System.Drawing.SystemColors.Control
        Me.llpcPGM.CloseMode = combit.Reporting.LlPreviewControlCloseMode.None
        Me.llpcPGM.CurrentPage = 0
        Me.llpcPGM.ForceReadOnly = False
        Me.llpcPGM.Location = New System.Drawing.Point(12, 12)
        Me.llpcPGM.Name = "llpcPGM"
        Me.llpcPGM.Size = New System.Drawing.Size(824, 642)
        Me.llpcPGM.SlideshowMode = False
        Me.llpcPGM.TabIndex = 4
        Me.llpcPGM.ToolbarButtons.Exit = combit.Reporting.LlButtonState.Enabled
        Me.llpcPGM.ToolbarButtons.GotoFirst = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.GotoLast = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.GotoNext = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.GotoPrev = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.NextFile = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.PageRange = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.PreviousFile = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.PrintAllPages = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.PrintCurrentPage = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.PrintToFax = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SaveAs = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SearchNext = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SearchOptions = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SearchStart = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SearchText = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SendTo = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.SlideshowMode = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.ZoomCombo = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.ZoomReset = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.ZoomRevert = combit.Reporting.LlButtonState.Disabled
        Me.llpcPGM.ToolbarButtons.ZoomTimes2 = combit.Reporting.LlButtonState.Disabled
        '
        'ucboVorlagenName
        '
        Me.ucboVorlagenName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance4.Image = My.Resources.Resources.wiz_16
        EditorButton3.Appearance = Appearance4
        EditorButton3.Key = "NEU"
        Me.ucboVorlagenName.ButtonsLeft.Add(EditorButton3)
        Me.ucboVorlagenName.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboVorlagenName.iBSMerkmal01 = Nothing
        Me.ucboVorlagenName.iBSMerkmal02 = Nothing
        Me.ucboVorlagenName.Location = New System.Drawing.Point(12, 661)
        Me.ucboVorlagenName.Name = "ucboVorlagenName"
        Me.ucboVorlagenName.Size = New System.Drawing.Size(489, 22)
        Me.ucboVorlagenName.TabIndex = 5
        '
        'DRPREVIEWCONTROL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 712)
        Me.Controls.Add(Me.ucboVorlagenName)
        Me.Controls.Add(Me.llpcPGM)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DRPREVIEWCONTROL"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Vorschau"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.llpcPGM, 0)
        Me.Controls.SetChildIndex(Me.ucboVorlagenName, 0)
        CType(Me.ucboVorlagenName, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents llpcPGM As combit.Reporting.ListLabelPreviewControl
    Friend WithEvents ucboVorlagenName As CYLARIA.ENTW.iBS.iBSuCombo
End Class
