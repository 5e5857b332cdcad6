<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FibuPasswort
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
        Dim QuelleStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim QuelleStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FibuPasswort))
        Me.btnAbbruch = New CYLARIA.ENTW.iBS.iBSuButton
        Me.btnOK = New CYLARIA.ENTW.iBS.iBSuButton
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.uteLevel = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utePasswort = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ugrpPasswort = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.usbPGM = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        CType(Me.uteLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpPasswort.SuspendLayout()
        CType(Me.usbPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAbbruch
        '
        Me.btnAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAbbruch.iBSHilfe_Einsprung = Nothing
        Me.btnAbbruch.iBSMerkmal01 = Nothing
        Me.btnAbbruch.iBSMerkmal02 = Nothing
        Me.btnAbbruch.Location = New System.Drawing.Point(6, 68)
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnAbbruch.Size = New System.Drawing.Size(74, 23)
        Me.btnAbbruch.TabIndex = 3
        Me.btnAbbruch.Text = "Abbruch"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.iBSHilfe_Einsprung = Nothing
        Me.btnOK.iBSMerkmal01 = Nothing
        Me.btnOK.iBSMerkmal02 = Nothing
        Me.btnOK.Location = New System.Drawing.Point(207, 68)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(76, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'uteLevel
        '
        Me.uteLevel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteLevel.iBSAutoSelect = False
        Me.uteLevel.iBSFNr = 0
        Me.uteLevel.iBSMerkmal01 = Nothing
        Me.uteLevel.iBSMerkmal02 = Nothing
        Me.uteLevel.iBSPruefStatus = Nothing
        Me.uteLevel.iBSSMOD_ok = False
        Me.uteLevel.Location = New System.Drawing.Point(6, 9)
        Me.uteLevel.Name = "uteLevel"
        Me.uteLevel.ReadOnly = True
        Me.uteLevel.Size = New System.Drawing.Size(277, 21)
        Me.uteLevel.TabIndex = 0
        Me.uteLevel.TabStop = False
        Me.uteLevel.Text = "Passwort Level X"
        '
        'utePasswort
        '
        Me.utePasswort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePasswort.iBSAutoSelect = True
        Me.utePasswort.iBSFNr = 0
        Me.utePasswort.iBSMerkmal01 = Nothing
        Me.utePasswort.iBSMerkmal02 = Nothing
        Me.utePasswort.iBSPruefStatus = Nothing
        Me.utePasswort.iBSSMOD_ok = False
        Me.utePasswort.Location = New System.Drawing.Point(6, 36)
        Me.utePasswort.Name = "utePasswort"
        Me.utePasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePasswort.Size = New System.Drawing.Size(277, 21)
        Me.utePasswort.TabIndex = 1
        '
        'ugrpPasswort
        '
        Me.ugrpPasswort.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugrpPasswort.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rounded2
        Me.ugrpPasswort.Controls.Add(Me.uteLevel)
        Me.ugrpPasswort.Controls.Add(Me.utePasswort)
        Me.ugrpPasswort.Controls.Add(Me.btnOK)
        Me.ugrpPasswort.Controls.Add(Me.btnAbbruch)
        Me.ugrpPasswort.iBSHilfe_Einsprung = Nothing
        Me.ugrpPasswort.iBSMerkmal01 = Nothing
        Me.ugrpPasswort.iBSMerkmal02 = Nothing
        Me.ugrpPasswort.Location = New System.Drawing.Point(0, 3)
        Me.ugrpPasswort.Name = "ugrpPasswort"
        Me.ugrpPasswort.Size = New System.Drawing.Size(292, 102)
        Me.ugrpPasswort.TabIndex = 4
        '
        'usbPGM
        '
        Me.usbPGM.Location = New System.Drawing.Point(0, 111)
        Me.usbPGM.Name = "usbPGM"
        QuelleStatusPanel1.Key = "NAME"
        QuelleStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        Appearance1.TextHAlignAsString = "Center"
        QuelleStatusPanel2.Appearance = Appearance1
        QuelleStatusPanel2.DateTimeFormat = "dd.MM.yyyy HH:mm:ss"
        QuelleStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.DateTime
        QuelleStatusPanel2.Width = 120
        Me.usbPGM.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {QuelleStatusPanel1, QuelleStatusPanel2})
        Me.usbPGM.Size = New System.Drawing.Size(292, 23)
        Me.usbPGM.SizeGripVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.usbPGM.TabIndex = 5
        '
        'FibuPasswort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(292, 134)
        Me.Controls.Add(Me.usbPGM)
        Me.Controls.Add(Me.ugrpPasswort)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FibuPasswort"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Passwort"
        CType(Me.uteLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePasswort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpPasswort.ResumeLayout(False)
        Me.ugrpPasswort.PerformLayout()
        CType(Me.usbPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAbbruch As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents btnOK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents utePasswort As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ugrpPasswort As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents usbPGM As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Public WithEvents uteLevel As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
