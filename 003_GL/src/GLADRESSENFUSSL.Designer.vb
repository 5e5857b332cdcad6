<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENFUSSL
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENFUSSL))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.ugDaten = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.uteHinweis = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.uosVariante = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.udteAB = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.btnAnzeigen = New System.Windows.Forms.Button()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.ugDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosVariante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteAB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(961, 489)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'ugDaten
        '
        Me.ugDaten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugDaten.iBSHilfe_Einsprung = Nothing
        Me.ugDaten.iBSMerkmal01 = Nothing
        Me.ugDaten.iBSMerkmal02 = Nothing
        Me.ugDaten.Location = New System.Drawing.Point(12, 62)
        Me.ugDaten.Name = "ugDaten"
        Me.ugDaten.Size = New System.Drawing.Size(1024, 421)
        Me.ugDaten.TabIndex = 6
        Me.ugDaten.TabStop = False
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
        'uteHinweis
        '
        Me.uteHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteHinweis.iBSAutoSelect = False
        Me.uteHinweis.iBSFNr = 0
        Me.uteHinweis.iBSMerkmal01 = Nothing
        Me.uteHinweis.iBSMerkmal02 = Nothing
        Me.uteHinweis.iBSPruefStatus = Nothing
        Me.uteHinweis.iBSSMOD_ok = False
        Me.uteHinweis.Location = New System.Drawing.Point(12, 6)
        Me.uteHinweis.Name = "uteHinweis"
        Me.uteHinweis.OhneAktivFarbe = True
        Me.uteHinweis.ReadOnly = True
        Me.uteHinweis.Size = New System.Drawing.Size(1024, 21)
        Me.uteHinweis.TabIndex = 5
        Me.uteHinweis.TabStop = False
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.Location = New System.Drawing.Point(12, 489)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(135, 23)
        Me.btnArbeitsliste.TabIndex = 4
        Me.btnArbeitsliste.Text = "Ausgabe nach Excel"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'uosVariante
        '
        Me.uosVariante.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosVariante.iBSHilfe_Einsprung = Nothing
        Me.uosVariante.iBSMerkmal01 = Nothing
        Me.uosVariante.iBSMerkmal02 = Nothing
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = "ZUORD"
        ValueListItem1.DisplayText = "Adressen und Ansprechpartner mit Zuordnungen"
        ValueListItem2.DataValue = "AB"
        ValueListItem2.DisplayText = "Adressen und Ansprechpartner angelegt ab"
        Me.uosVariante.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosVariante.ItemSpacingHorizontal = 10
        Me.uosVariante.ItemSpacingVertical = 10
        Me.uosVariante.Location = New System.Drawing.Point(12, 33)
        Me.uosVariante.Name = "uosVariante"
        Me.uosVariante.Size = New System.Drawing.Size(536, 23)
        Me.uosVariante.TabIndex = 0
        '
        'udteAB
        '
        Me.udteAB.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteAB.FormatString = "dd.MM.yyyy"
        Me.udteAB.iBSAutoSelect = True
        Me.udteAB.iBSFNr = 0
        Me.udteAB.iBSMerkmal01 = Nothing
        Me.udteAB.iBSMerkmal02 = Nothing
        Me.udteAB.iBSPruefStatus = Nothing
        Me.udteAB.iBSSMOD_ok = False
        Me.udteAB.Location = New System.Drawing.Point(554, 34)
        Me.udteAB.MaskInput = "dd.mm.yyyy"
        Me.udteAB.Name = "udteAB"
        Me.udteAB.ReadOnly = True
        Me.udteAB.Size = New System.Drawing.Size(95, 21)
        Me.udteAB.TabIndex = 1
        Me.udteAB.TabStop = False
        '
        'btnAnzeigen
        '
        Me.btnAnzeigen.Location = New System.Drawing.Point(670, 34)
        Me.btnAnzeigen.Name = "btnAnzeigen"
        Me.btnAnzeigen.Size = New System.Drawing.Size(75, 21)
        Me.btnAnzeigen.TabIndex = 2
        Me.btnAnzeigen.Text = "anzeigen"
        Me.btnAnzeigen.UseVisualStyleBackColor = True
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(200, 494)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(331, 13)
        Me.IBSLabel1.TabIndex = 7
        Me.IBSLabel1.Text = "(Bei Ansprechpartner gibt es das Anlagedatum erst seit Anfang 2019)"
        '
        'GLADRESSENFUSSL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 541)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.btnAnzeigen)
        Me.Controls.Add(Me.udteAB)
        Me.Controls.Add(Me.uosVariante)
        Me.Controls.Add(Me.btnArbeitsliste)
        Me.Controls.Add(Me.uteHinweis)
        Me.Controls.Add(Me.ugDaten)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENFUSSL"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sonderliste Muster & Partner"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugDaten, 0)
        Me.Controls.SetChildIndex(Me.uteHinweis, 0)
        Me.Controls.SetChildIndex(Me.btnArbeitsliste, 0)
        Me.Controls.SetChildIndex(Me.uosVariante, 0)
        Me.Controls.SetChildIndex(Me.udteAB, 0)
        Me.Controls.SetChildIndex(Me.btnAnzeigen, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        CType(Me.ugDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosVariante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteAB, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ugDaten As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uteHinweis As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents uosVariante As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents udteAB As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents btnAnzeigen As System.Windows.Forms.Button
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
End Class
