Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der Eingaben.", Infragistics.Win.ToolTipImage.Warning, "F8 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abbruch. Kein Speichern der Eingaben.", Infragistics.Win.ToolTipImage.Warning, "F7 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Berichtsdaten erfassen", Infragistics.Win.ToolTipImage.Warning, "Bericht", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rechnungen... drucken", Infragistics.Win.ToolTipImage.Warning, "F11 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neue Rechnung/Angebot anlegen.", Infragistics.Win.ToolTipImage.Warning, "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren: Quellsatz erst anzeigen lassen, dann mit F4 in gewünschtes Ziel kopie" &
        "ren", Infragistics.Win.ToolTipImage.Warning, "Kopieren", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Warning, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Warning, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABRK300))
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Fenrivia.Text = "M. Fenrivia · 01234 56781 · m_fenrivia@edv-privito.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(374, 6)
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Galdavel.Text = "U. Galdavel · 01234 5678902 · u_galdavel@edv-privito.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(374, 6)
        Me.tsm_BIS.Name = "tsm_BIS"
        Me.tsm_BIS.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BIS.Size = New System.Drawing.Size(280, 22)
        Me.tsm_BIS.Text = "BauauftragsInformationsSystem"
        Me.tsm_BIS.ToolTipText = "BauauftragsInformationsSystem"
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(277, 6)
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator75, Me.tsm_AM_ALF, Me.ToolStripSeparator76})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem2.Text = "Änderungsmitteilungen"
        Me.ToolStripMenuItem2.ToolTipText = "Information zum gewählten Programm"
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(162, 6)
        Me.tsm_AM_ALF.Name = "tsm_AM_ALF"
        Me.tsm_AM_ALF.Size = New System.Drawing.Size(165, 22)
        Me.tsm_AM_ALF.Text = "Allgemeinfaktura"
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(162, 6)
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_Miberen, Me.tsm_Fenrivia, Me.ToolStripSeparator84, Me.tsm_Galdavel, Me.ToolStripSeparator85, Me.tsm_BAR_EXE, Me.tsm_IBSBAR_EXE, Me.ToolStripSeparator50, Me.tsm_BAR_AEN, Me.ToolStripSeparator90, Me.DD_AKTIV, Me.ToolStripSeparator125})
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(280, 22)
        Me.ToolStripMenuItem3.Text = "Hotline • Download"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(466, 6)
        Me.tsm_Miberen.Image = CType(resources.GetObject("tsm_Miberen.Image"), System.Drawing.Image)
        Me.tsm_Miberen.Name = "tsm_Miberen"
        Me.tsm_Miberen.Size = New System.Drawing.Size(469, 22)
        Me.tsm_Miberen.Text = "M. Miberen · 0123 456780 · info@miberen.example"
        Me.tsm_Miberen.ToolTipText = "Bauauftragsrechnung"
        Me.tsm_Fenrivia.Image = CType(resources.GetObject("tsm_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_Fenrivia.Name = "tsm_Fenrivia"
        Me.tsm_Fenrivia.Size = New System.Drawing.Size(469, 22)
        Me.tsm_Fenrivia.Text = "M. Fenrivia · 01234 56781 · m_fenrivia@edv-privito.example"
        Me.tsm_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(466, 6)
        Me.tsm_Galdavel.Image = CType(resources.GetObject("tsm_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_Galdavel.Name = "tsm_Galdavel"
        Me.tsm_Galdavel.Size = New System.Drawing.Size(469, 22)
        Me.tsm_Galdavel.Text = "U. Galdavel · 01234 5678902 · u_galdavel@edv-privito.example"
        Me.tsm_Galdavel.ToolTipText = "System, Datenbanken"
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(466, 6)
        Me.tsm_BAR_EXE.Image = CType(resources.GetObject("tsm_BAR_EXE.Image"), System.Drawing.Image)
        Me.tsm_BAR_EXE.Name = "tsm_BAR_EXE"
        Me.tsm_BAR_EXE.Size = New System.Drawing.Size(469, 22)
        Me.tsm_BAR_EXE.Text = "Download Bauauftragsrechnung [I:\IBS\KA\DOTNET...][Alte Dateistruktur]"
        Me.tsm_BAR_EXE.ToolTipText = "Update BAR"
        Me.tsm_IBSBAR_EXE.Image = CType(resources.GetObject("tsm_IBSBAR_EXE.Image"), System.Drawing.Image)
        Me.tsm_IBSBAR_EXE.Name = "tsm_IBSBAR_EXE"
        Me.tsm_IBSBAR_EXE.Size = New System.Drawing.Size(469, 22)
        Me.tsm_IBSBAR_EXE.Text = "Download Bauauftragsrechnung [I:\DOTNET\IBSBAR...][Neue Dateistruktur]"
        Me.tsm_IBSBAR_EXE.ToolTipText = "Update BAR"
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(466, 6)
        Me.tsm_BAR_AEN.Image = CType(resources.GetObject("tsm_BAR_AEN.Image"), System.Drawing.Image)
        Me.tsm_BAR_AEN.Name = "tsm_BAR_AEN"
        Me.tsm_BAR_AEN.Size = New System.Drawing.Size(469, 22)
        Me.tsm_BAR_AEN.Text = "Download Änderungsmitteilungen"
        Me.tsm_BAR_AEN.Visible = False
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(466, 6)
        Me.DD_AKTIV.Name = "DD_AKTIV"
        Me.DD_AKTIV.Size = New System.Drawing.Size(300, 23)
        Me.DD_AKTIV.ToolTipText = "Momentan aktive Benutzer der Bauauftragsrechnung"
        Me.ToolStripSeparator125.Name = "ToolStripSeparator125"
        Me.ToolStripSeparator125.Size = New System.Drawing.Size(466, 6)
        Me.ToolStripSeparator125.Visible = False
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(277, 6)
        Me.tsm_FAVI.Image = My.Resources.Resources.phone_32
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(280, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(277, 6)
        Me.tsm_Explorer.Name = "tsm_Explorer"
        Me.tsm_Explorer.Size = New System.Drawing.Size(280, 22)
        Me.tsm_Explorer.Text = "Explorer"
        Me.tsm_Explorer.Visible = False
        Me.tsm_FileZilla.Name = "tsm_FileZilla"
        Me.tsm_FileZilla.Size = New System.Drawing.Size(280, 22)
        Me.tsm_FileZilla.Text = "FileZilla"
        Me.tsm_FileZilla.Visible = False
        Me.tsm_UltraEdit.Name = "tsm_UltraEdit"
        Me.tsm_UltraEdit.Size = New System.Drawing.Size(280, 22)
        Me.tsm_UltraEdit.Text = "UltraEdit"
        Me.tsm_UltraEdit.Visible = False
        Me.tsm_SQL.Name = "tsm_SQL"
        Me.tsm_SQL.Size = New System.Drawing.Size(280, 22)
        Me.tsm_SQL.Text = "SQL Developer"
        Me.tsm_SQL.Visible = False
        Me.tsm_DOS.Name = "tsm_DOS"
        Me.tsm_DOS.Size = New System.Drawing.Size(280, 22)
        Me.tsm_DOS.Text = "MS DOS"
        Me.tsm_DOS.Visible = False
        Me.tsm_PicPick.Name = "tsm_PicPick"
        Me.tsm_PicPick.Size = New System.Drawing.Size(280, 22)
        Me.tsm_PicPick.Text = "PicPick"
        Me.tsm_PicPick.Visible = False
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(277, 6)
        Me.tsm_FastMaster.Name = "tsm_FastMaster"
        Me.tsm_FastMaster.Size = New System.Drawing.Size(280, 22)
        Me.tsm_FastMaster.Text = "FastMaster"
        Me.tsm_FastMaster.Visible = False
        Me.tsm_FastClient.Name = "tsm_FastClient"
        Me.tsm_FastClient.Size = New System.Drawing.Size(280, 22)
        Me.tsm_FastClient.Text = "FastClient"
        Me.tsm_FastClient.Visible = False
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(277, 6)
        Me.ts_PGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_PGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator35, Me.tsb_380, Me.ToolStripSeparator36, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator37, Me.tsb_HOTI, Me.tsb_QUICKY, Me.ToolStripSeparator38, Me.tsb_EXCEL, Me.ToolStripSeparator28, Me.tsb_LOESCHEN, Me.ToolStripSeparator20, Me.tsb_DEBNEU, Me.tscb_TXsep, Me.tscb_TX, Me.ToolStripSeparator49, Me.tsb_NORM, Me.ToolStripSeparator82, Me.tsb_M12, Me.ToolStripSeparator87, Me.tsb_M06, Me.ToolStripSeparator86, Me.tsb_M03, Me.ToolStripSeparator83, Me.tsb_XR, Me.ToolStripSeparator91})
        Me.ts_PGM.Location = New System.Drawing.Point(0, 28)
        Me.ts_PGM.Name = "ts_PGM"
        Me.ts_PGM.Size = New System.Drawing.Size(1272, 31)
        Me.ts_PGM.TabIndex = 290
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(6, 31)
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(24, 28)
        Me.tsb_380.Text = "Drucken von Rechnungen"
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(6, 31)
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(24, 28)
        Me.tsb_CALC.Text = "Rechner"
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(24, 28)
        Me.tsb_EDITOR.Text = "Editor"
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(24, 28)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 31)
        Me.tsb_HOTI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_HOTI.Image = CType(resources.GetObject("tsb_HOTI.Image"), System.Drawing.Image)
        Me.tsb_HOTI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_HOTI.Name = "tsb_HOTI"
        Me.tsb_HOTI.Size = New System.Drawing.Size(24, 28)
        Me.tsb_HOTI.ToolTipText = "Maximieren/Normalisieren Eingabebereich der Rechnungspositionen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(24, 28)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(6, 31)
        Me.tsb_EXCEL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXCEL.Image = CType(resources.GetObject("tsb_EXCEL.Image"), System.Drawing.Image)
        Me.tsb_EXCEL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXCEL.Name = "tsb_EXCEL"
        Me.tsb_EXCEL.Size = New System.Drawing.Size(24, 28)
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 31)
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = CType(resources.GetObject("tsb_LOESCHEN.Image"), System.Drawing.Image)
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(24, 28)
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 31)
        Me.tsb_DEBNEU.BackColor = System.Drawing.SystemColors.Control
        Me.tsb_DEBNEU.CheckOnClick = True
        Me.tsb_DEBNEU.Image = My.Resources.Resources.about_16
        Me.tsb_DEBNEU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DEBNEU.Name = "tsb_DEBNEU"
        Me.tsb_DEBNEU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tsb_DEBNEU.Size = New System.Drawing.Size(176, 28)
        Me.tsb_DEBNEU.Text = "Neueinlesen aller Debitoren"
        Me.tscb_TXsep.Name = "tscb_TXsep"
        Me.tscb_TXsep.Size = New System.Drawing.Size(6, 31)
        Me.tscb_TX.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscb_TX.Name = "tscb_TX"
        Me.tscb_TX.Size = New System.Drawing.Size(400, 31)
        Me.tscb_TX.ToolTipText = "Liste der Textbausteine."
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(6, 31)
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(24, 28)
        Me.tsb_NORM.ToolTipText = "Maske normieren (Grundeinstellungen der Maske einstellen)"
        Me.ToolStripSeparator82.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(6, 31)
        Me.tsb_M12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_M12.AutoSize = False
        Me.tsb_M12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tsb_M12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_M12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_M12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_M12.Name = "tsb_M12"
        Me.tsb_M12.Size = New System.Drawing.Size(40, 28)
        Me.tsb_M12.Text = "M12"
        Me.tsb_M12.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.tsb_M12.ToolTipText = "Anzeigen der 12 Monatsrechnungen."
        Me.ToolStripSeparator87.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(6, 31)
        Me.tsb_M06.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_M06.AutoSize = False
        Me.tsb_M06.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tsb_M06.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_M06.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_M06.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_M06.Name = "tsb_M06"
        Me.tsb_M06.Size = New System.Drawing.Size(40, 28)
        Me.tsb_M06.Text = "M6"
        Me.tsb_M06.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.tsb_M06.ToolTipText = "Anzeigen der 6 Monatsrechnungen."
        Me.ToolStripSeparator86.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(6, 31)
        Me.tsb_M03.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_M03.AutoSize = False
        Me.tsb_M03.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tsb_M03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_M03.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_M03.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_M03.Name = "tsb_M03"
        Me.tsb_M03.Size = New System.Drawing.Size(40, 28)
        Me.tsb_M03.Text = "M3"
        Me.tsb_M03.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.tsb_M03.ToolTipText = "Anzeigen der 3 Monatsrechnungen."
        Me.ToolStripSeparator83.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(6, 31)
        Me.tsb_XR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_XR.CheckOnClick = True
        Me.tsb_XR.Image = My.Resources.Resources.add_16
        Me.tsb_XR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_XR.Name = "tsb_XR"
        Me.tsb_XR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tsb_XR.Size = New System.Drawing.Size(145, 28)
        Me.tsb_XR.Text = "ZUGFeRD|XRechnung"
        Me.tsb_XR.ToolTipText = "Zusatzdaten bei der Ausgabe nach ZUGFeRD bzw. XRechnung."
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(6, 31)
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.F2)
        Me.Panel1.Controls.Add(Me.B_FONT)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.F11)
        Me.Panel1.Controls.Add(Me.F3)
        Me.Panel1.Controls.Add(Me.F4)
        Me.Panel1.Controls.Add(Me.SPLITTER_HOR)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.F6)
        Me.Panel1.Controls.Add(Me.F12)
        Me.Panel1.Location = New System.Drawing.Point(0, 64)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1269, 888)
        Me.Panel1.TabIndex = 292
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(845, 857)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(140, 25)
        Me.F8.TabIndex = 831
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo1.ToolTipText = "Speichern der Eingaben."
        UltraToolTipInfo1.ToolTipTitle = "F8 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(705, 857)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(140, 25)
        Me.F7.TabIndex = 830
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo2.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo2.ToolTipText = "Abbruch. Kein Speichern der Eingaben."
        UltraToolTipInfo2.ToolTipTitle = "F7 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo2)
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.iBSHilfe_Einsprung = Nothing
        Me.F2.iBSMerkmal01 = Nothing
        Me.F2.iBSMerkmal02 = Nothing
        Me.F2.Location = New System.Drawing.Point(5, 857)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(140, 25)
        Me.F2.TabIndex = 829
        Me.F2.Text = "F2: Bericht"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo3.ToolTipText = "Berichtsdaten erfassen"
        UltraToolTipInfo3.ToolTipTitle = "Bericht"
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo3)
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.iBSHilfe_Einsprung = Nothing
        Me.B_FONT.iBSMerkmal01 = Nothing
        Me.B_FONT.iBSMerkmal02 = Nothing
        Me.B_FONT.Location = New System.Drawing.Point(8, 857)
        Me.B_FONT.Margin = New System.Windows.Forms.Padding(4)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(133, 25)
        Me.B_FONT.TabIndex = 827
        Me.B_FONT.Text = "Font 10"
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(8, 859)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(150, 25)
        Me.UPB.TabIndex = 304
        Me.UPB.Text = "[Formatted]"
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F11.Location = New System.Drawing.Point(985, 857)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(140, 25)
        Me.F11.TabIndex = 828
        Me.F11.Text = "F11: -->Drucken"
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo4.ToolTipText = "Rechnungen... drucken"
        UltraToolTipInfo4.ToolTipTitle = "F11 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo4)
        Me.F11.UseVisualStyleBackColor = True
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.iBSHilfe_Einsprung = Nothing
        Me.F3.iBSMerkmal01 = Nothing
        Me.F3.iBSMerkmal02 = Nothing
        Me.F3.Location = New System.Drawing.Point(145, 857)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(140, 25)
        Me.F3.TabIndex = 305
        Me.F3.Text = "F3: Neu"
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo5.ToolTipText = "Neue Rechnung/Angebot anlegen."
        UltraToolTipInfo5.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo5)
        Me.F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F4.iBSHilfe_Einsprung = Nothing
        Me.F4.iBSMerkmal01 = Nothing
        Me.F4.iBSMerkmal02 = Nothing
        Me.F4.Location = New System.Drawing.Point(285, 857)
        Me.F4.Margin = New System.Windows.Forms.Padding(4)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(140, 25)
        Me.F4.TabIndex = 308
        Me.F4.Text = "F4: Kopieren"
        UltraToolTipInfo6.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo6.ToolTipText = "Kopieren: Quellsatz erst anzeigen lassen, dann mit F4 in gewünschtes Ziel kopie" &
    "ren"
        UltraToolTipInfo6.ToolTipTitle = "Kopieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.F4, UltraToolTipInfo6)
        Me.SPLITTER_HOR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.SPLITTER_OVT)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.SPLITTER_UVT)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(1269, 852)
        Me.SPLITTER_HOR.SplitterDistance = 550
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 0
        Me.SPLITTER_OVT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_OVT.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_OVT.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_OVT.Name = "SPLITTER_OVT"
        '
        'SPLITTER_OVT.Panel1
        '
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.CB_RKZ)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel9)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_ANLAGE)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.ANLAGE)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GEZAHLT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GEZAHLT_AM)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel8)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.CB_BAULEITER)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_FIBU)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.AG_NAME1)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.FAKT_E_MAIL)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel4)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GB_MKZ)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.WE)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel3)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_NACHLASS)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_BEM)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GEWERK_NR)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel7)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.KSTR)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel6)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_KABAZ111)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel5)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.UD_RD_TEXT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_TEXT_03)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_RTF)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.NACHLASS)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.BABZUG)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_BRIEFBOGEN)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.BRIEFBOGEN)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Drucktext)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Betrefftext)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Bearbeitung)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_ERW_INFO)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.AG)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_ERW)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_KOST)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_ELKO)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.CB_MONAT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Datum)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.RDATUM)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.KZ)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.R_STATUS)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GroupBox1)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Angebotnummer)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Wartesaalnummer)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.A_KATALOG)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_KATALOG)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.KATALOG)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Materialkatalog)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.A_PROJEKT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_01)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_PROJEKT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.PROJEKT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Projekt)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.A_STATUS)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.CB_P14)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.CB_P13)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.KOST)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Kostenstelle)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.ELKO)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Erlöskonto)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_ZB)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.ZB)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_USTNR)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_KD)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.USTNR)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Umsatzsteuer_ZB)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.ART_TEXT)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.AZNR)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GroupBox4)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.DD_ART)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Rechnungsart)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GroupBox3)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_08)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_07)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_06)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_05)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_04)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_03)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.TEXT_02)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_NEU)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.B_AG)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.KD)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Kundenanschrift)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.H_RNR)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Kundennummer)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.LB_Rechnungsnummer)
        Me.SPLITTER_OVT.Panel1.Controls.Add(Me.GB_ART)
        '
        'SPLITTER_OVT.Panel2
        '
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.OPANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.GWANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_LOESCH)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.PIBOX)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.RichTextBox)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.IBSBAR_EXE)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.BAR_EXE)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_COPY)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.MBANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.KSANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_ALLES)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_MOKZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_STORNO)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_UM)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_OP)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.FSANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.KTANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.PRANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.ZBANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.MWANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.FIANZ)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_Excel)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.SUEIN)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_OVT.Panel2.Controls.Add(Me.RKANZ)
        Me.SPLITTER_OVT.Size = New System.Drawing.Size(1267, 548)
        Me.SPLITTER_OVT.SplitterDistance = 799
        Me.SPLITTER_OVT.SplitterWidth = 5
        Me.SPLITTER_OVT.TabIndex = 0
        Me.CB_RKZ.iBSMerkmal01 = Nothing
        Me.CB_RKZ.iBSMerkmal02 = Nothing
        Me.CB_RKZ.Location = New System.Drawing.Point(436, 191)
        Me.CB_RKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_RKZ.Name = "CB_RKZ"
        Me.CB_RKZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_RKZ.Size = New System.Drawing.Size(20, 25)
        Me.CB_RKZ.TabIndex = 869
        Me.CB_RKZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo7.ToolTipTextFormatted = "<span style=""text-decoration: underline;"">Aktiviert:</span> Die Abschlags- oder " &
    "Normalrechnung wird drucktechnisch so behandelt wie eine Schlußrechnung!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RKZ, UltraToolTipInfo7)
        Me.CB_RKZ.UseVisualStyleBackColor = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(300, 485)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel9.TabIndex = 868
        Me.IBSLabel9.Text = "Anlage"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.B_ANLAGE.Image = My.Resources.Resources.srch_16
        Me.B_ANLAGE.Location = New System.Drawing.Point(738, 485)
        Me.B_ANLAGE.Name = "B_ANLAGE"
        Me.B_ANLAGE.Size = New System.Drawing.Size(36, 25)
        Me.B_ANLAGE.TabIndex = 867
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo8.ToolTipTextFormatted = "Wählen/Suchen des Briefbogens."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ANLAGE, UltraToolTipInfo8)
        Me.B_ANLAGE.UseVisualStyleBackColor = True
        Me.ANLAGE.AutoSize = False
        Me.ANLAGE.iBSAutoSelect = True
        Me.ANLAGE.iBSFNr = 0
        Me.ANLAGE.iBSMerkmal01 = Nothing
        Me.ANLAGE.iBSMerkmal02 = Nothing
        Me.ANLAGE.iBSPruefStatus = Nothing
        Me.ANLAGE.iBSSMOD_ok = False
        Me.ANLAGE.Location = New System.Drawing.Point(390, 485)
        Me.ANLAGE.Margin = New System.Windows.Forms.Padding(4)
        Me.ANLAGE.MaxLength = 255
        Me.ANLAGE.Name = "ANLAGE"
        Me.ANLAGE.Size = New System.Drawing.Size(348, 25)
        Me.ANLAGE.TabIndex = 34
        UltraToolTipInfo9.ToolTipTextFormatted = "Pfadname des Briefbogens für die Angebots- oder Rechnungsschreibung."
        Me.UTOOLTIP.SetUltraToolTip(Me.ANLAGE, UltraToolTipInfo9)
        Me.ANLAGE.WordWrap = False
        Me.GEZAHLT.AutoSize = False
        Me.GEZAHLT.iBSAutoSelect = True
        Me.GEZAHLT.iBSFNr = 0
        Me.GEZAHLT.iBSMerkmal01 = Nothing
        Me.GEZAHLT.iBSMerkmal02 = Nothing
        Me.GEZAHLT.iBSPruefStatus = Nothing
        Me.GEZAHLT.iBSSMOD_ok = False
        Me.GEZAHLT.Location = New System.Drawing.Point(545, 370)
        Me.GEZAHLT.Margin = New System.Windows.Forms.Padding(4)
        Me.GEZAHLT.MaxLength = 20
        Me.GEZAHLT.Name = "GEZAHLT"
        Me.GEZAHLT.Size = New System.Drawing.Size(110, 25)
        Me.GEZAHLT.TabIndex = 21
        UltraToolTipInfo10.ToolTipTextFormatted = "Zahlungseingang €."
        Me.UTOOLTIP.SetUltraToolTip(Me.GEZAHLT, UltraToolTipInfo10)
        Me.GEZAHLT.WordWrap = False
        Me.GEZAHLT_AM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.GEZAHLT_AM.AutoSize = False
        Me.GEZAHLT_AM.DateTime = New Date(2013, 6, 5, 0, 0, 0, 0)
        Me.GEZAHLT_AM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GEZAHLT_AM.Location = New System.Drawing.Point(655, 370)
        Me.GEZAHLT_AM.Margin = New System.Windows.Forms.Padding(4)
        Me.GEZAHLT_AM.Name = "GEZAHLT_AM"
        Me.GEZAHLT_AM.Size = New System.Drawing.Size(120, 25)
        Me.GEZAHLT_AM.TabIndex = 22
        UltraToolTipInfo11.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo11.ToolTipTextFormatted = "Datum des Zahlungseinganges."
        Me.UTOOLTIP.SetUltraToolTip(Me.GEZAHLT_AM, UltraToolTipInfo11)
        Me.GEZAHLT_AM.Value = New Date(2013, 6, 5, 0, 0, 0, 0)
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(469, 370)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(76, 25)
        Me.IBSLabel8.TabIndex = 865
        Me.IBSLabel8.Text = "Gezahlt"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CB_BAULEITER.iBSMerkmal01 = Nothing
        Me.CB_BAULEITER.iBSMerkmal02 = Nothing
        Me.CB_BAULEITER.Location = New System.Drawing.Point(469, 307)
        Me.CB_BAULEITER.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_BAULEITER.Name = "CB_BAULEITER"
        Me.CB_BAULEITER.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BAULEITER.Size = New System.Drawing.Size(110, 25)
        Me.CB_BAULEITER.TabIndex = 864
        Me.CB_BAULEITER.Text = "KZ Bauleiter"
        Me.CB_BAULEITER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_BAULEITER.UseVisualStyleBackColor = True
        Me.B_FIBU.Image = My.Resources.Resources.play_16
        Me.B_FIBU.Location = New System.Drawing.Point(407, 190)
        Me.B_FIBU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_FIBU.Name = "B_FIBU"
        Me.B_FIBU.Size = New System.Drawing.Size(29, 25)
        Me.B_FIBU.TabIndex = 863
        UltraToolTipInfo12.ToolTipTextFormatted = "Übernahme der Akontozahlungen aus der Finanzbuchhaltung."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FIBU, UltraToolTipInfo12)
        Me.B_FIBU.UseVisualStyleBackColor = True
        Me.AG_NAME1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME1.iBSAutoSelect = False
        Me.AG_NAME1.iBSFNr = 0
        Me.AG_NAME1.iBSMerkmal01 = Nothing
        Me.AG_NAME1.iBSMerkmal02 = Nothing
        Me.AG_NAME1.iBSPruefStatus = Nothing
        Me.AG_NAME1.iBSSMOD_ok = False
        Me.AG_NAME1.Location = New System.Drawing.Point(167, 138)
        Me.AG_NAME1.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME1.MaxLength = 40
        Me.AG_NAME1.Name = "AG_NAME1"
        Me.AG_NAME1.Size = New System.Drawing.Size(203, 21)
        Me.AG_NAME1.TabIndex = 2
        Me.AG_NAME1.WordWrap = False
        Me.FAKT_E_MAIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FAKT_E_MAIL.AutoSize = False
        Me.FAKT_E_MAIL.iBSAutoSelect = True
        Me.FAKT_E_MAIL.iBSFNr = 0
        Me.FAKT_E_MAIL.iBSMerkmal01 = Nothing
        Me.FAKT_E_MAIL.iBSMerkmal02 = Nothing
        Me.FAKT_E_MAIL.iBSPruefStatus = Nothing
        Me.FAKT_E_MAIL.iBSSMOD_ok = False
        Me.FAKT_E_MAIL.Location = New System.Drawing.Point(390, 485)
        Me.FAKT_E_MAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.FAKT_E_MAIL.MaxLength = 60
        Me.FAKT_E_MAIL.Name = "FAKT_E_MAIL"
        Me.FAKT_E_MAIL.Size = New System.Drawing.Size(384, 25)
        Me.FAKT_E_MAIL.TabIndex = 33
        UltraToolTipInfo13.ToolTipTextFormatted = "E-Mailadresse des Personenkontos (=FIPERS)."
        Me.UTOOLTIP.SetUltraToolTip(Me.FAKT_E_MAIL, UltraToolTipInfo13)
        Me.FAKT_E_MAIL.Visible = False
        Me.FAKT_E_MAIL.WordWrap = False
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(300, 485)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel4.TabIndex = 862
        Me.IBSLabel4.Text = "E-Mail"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel4.Visible = False
        Me.GB_MKZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_MKZ.Controls.Add(Me.GroupBox6)
        Me.GB_MKZ.Controls.Add(Me.CB_M03)
        Me.GB_MKZ.Controls.Add(Me.CB_M06)
        Me.GB_MKZ.Controls.Add(Me.CB_M12)
        Me.GB_MKZ.Location = New System.Drawing.Point(616, 446)
        Me.GB_MKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_MKZ.Name = "GB_MKZ"
        Me.GB_MKZ.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_MKZ.Size = New System.Drawing.Size(165, 30)
        Me.GB_MKZ.TabIndex = 331
        Me.GB_MKZ.TabStop = False
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Location = New System.Drawing.Point(0, 144)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Size = New System.Drawing.Size(165, 2)
        Me.GroupBox6.TabIndex = 330
        Me.GroupBox6.TabStop = False
        Me.CB_M03.iBSMerkmal01 = Nothing
        Me.CB_M03.iBSMerkmal02 = Nothing
        Me.CB_M03.Location = New System.Drawing.Point(-6, 4)
        Me.CB_M03.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_M03.Name = "CB_M03"
        Me.CB_M03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_M03.Size = New System.Drawing.Size(60, 25)
        Me.CB_M03.TabIndex = 29
        Me.CB_M03.Text = "3M"
        UltraToolTipInfo14.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Kennzeichnung " &
    "für eine <span style=""text-decoration:underline;"">3</span> Monatsrechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_M03, UltraToolTipInfo14)
    End Sub

End Class
