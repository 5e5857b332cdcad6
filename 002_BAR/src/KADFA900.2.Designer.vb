Partial Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Sprachvariante wird auf Französisch umgestellt!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Strichstärke der jeweils markierten Zelle", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Tooltips werden angezeigt [Standard]", Infragistics.Win.ToolTipImage.Default, "Tooltip", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Druckvoreinstellung für PDF Format", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Beim Ende der Bauauftragsrechnung werden alle bearbeiteten Projekte automatisch archiviert.", Infragistics.Win.ToolTipImage.Default, "Archivierung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur diejenigen Projekte angezeigt, bei denen der Benutzername [=An" & _
                "meldename] mit dem Namen im Feld 'Kalkulator' oder 'Bauleiter' übereinstimmt!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt ab diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt ab diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt ab diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt ab diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der Projekte erfolgt ab diesem Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es werden nur Projekte mit diesem Projektstatus angezeigt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.B_HIG_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIG_V.Name = "B_HIG_V"
        Me.B_HIG_V.Size = New System.Drawing.Size(40, 25)
        Me.B_HIG_V.TabIndex = 16
        Me.B_HIG_V.TabStop = False
        Me.B_HIG_V.Text = "V"
        Me.B_HIG_V.UseVisualStyleBackColor = True
        '
        'B_HIR_V
        '
        Me.B_HIR_V.Location = New System.Drawing.Point(273, 214)
        Me.B_HIR_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIR_V.Name = "B_HIR_V"
        Me.B_HIR_V.Size = New System.Drawing.Size(40, 25)
        Me.B_HIR_V.TabIndex = 15
        Me.B_HIR_V.TabStop = False
        Me.B_HIR_V.Text = "V"
        Me.B_HIR_V.UseVisualStyleBackColor = True
        '
        'B_HIL_V
        '
        Me.B_HIL_V.Location = New System.Drawing.Point(273, 182)
        Me.B_HIL_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIL_V.Name = "B_HIL_V"
        Me.B_HIL_V.Size = New System.Drawing.Size(40, 25)
        Me.B_HIL_V.TabIndex = 14
        Me.B_HIL_V.TabStop = False
        Me.B_HIL_V.Text = "V"
        Me.B_HIL_V.UseVisualStyleBackColor = True
        '
        'B_NOTIZ_V
        '
        Me.B_NOTIZ_V.Location = New System.Drawing.Point(273, 150)
        Me.B_NOTIZ_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NOTIZ_V.Name = "B_NOTIZ_V"
        Me.B_NOTIZ_V.Size = New System.Drawing.Size(40, 25)
        Me.B_NOTIZ_V.TabIndex = 13
        Me.B_NOTIZ_V.TabStop = False
        Me.B_NOTIZ_V.Text = "V"
        Me.B_NOTIZ_V.UseVisualStyleBackColor = True
        '
        'B_PRO_V
        '
        Me.B_PRO_V.Location = New System.Drawing.Point(273, 118)
        Me.B_PRO_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PRO_V.Name = "B_PRO_V"
        Me.B_PRO_V.Size = New System.Drawing.Size(40, 25)
        Me.B_PRO_V.TabIndex = 12
        Me.B_PRO_V.TabStop = False
        Me.B_PRO_V.Text = "V"
        Me.B_PRO_V.UseVisualStyleBackColor = True
        '
        'B_WIF_V
        '
        Me.B_WIF_V.Location = New System.Drawing.Point(273, 86)
        Me.B_WIF_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_WIF_V.Name = "B_WIF_V"
        Me.B_WIF_V.Size = New System.Drawing.Size(40, 25)
        Me.B_WIF_V.TabIndex = 11
        Me.B_WIF_V.TabStop = False
        Me.B_WIF_V.Text = "V"
        Me.B_WIF_V.UseVisualStyleBackColor = True
        '
        'B_ANZ_V
        '
        Me.B_ANZ_V.Location = New System.Drawing.Point(273, 54)
        Me.B_ANZ_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ_V.Name = "B_ANZ_V"
        Me.B_ANZ_V.Size = New System.Drawing.Size(40, 25)
        Me.B_ANZ_V.TabIndex = 10
        Me.B_ANZ_V.TabStop = False
        Me.B_ANZ_V.Text = "V"
        Me.B_ANZ_V.UseVisualStyleBackColor = True
        '
        'B_AKT_H
        '
        Me.B_AKT_H.Location = New System.Drawing.Point(313, 22)
        Me.B_AKT_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_AKT_H.Name = "B_AKT_H"
        Me.B_AKT_H.Size = New System.Drawing.Size(40, 25)
        Me.B_AKT_H.TabIndex = 2
        Me.B_AKT_H.TabStop = False
        Me.B_AKT_H.Text = "H"
        Me.B_AKT_H.UseVisualStyleBackColor = True
        '
        'B_AKT_V
        '
        Me.B_AKT_V.Location = New System.Drawing.Point(273, 22)
        Me.B_AKT_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_AKT_V.Name = "B_AKT_V"
        Me.B_AKT_V.Size = New System.Drawing.Size(40, 25)
        Me.B_AKT_V.TabIndex = 1
        Me.B_AKT_V.TabStop = False
        Me.B_AKT_V.Text = "V"
        Me.B_AKT_V.UseVisualStyleBackColor = True
        '
        'CB_FRANZ
        '
        Me.CB_FRANZ.iBSMerkmal01 = Nothing
        Me.CB_FRANZ.iBSMerkmal02 = Nothing
        Me.CB_FRANZ.Location = New System.Drawing.Point(20, 77)
        Me.CB_FRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_FRANZ.Name = "CB_FRANZ"
        Me.CB_FRANZ.Size = New System.Drawing.Size(264, 25)
        Me.CB_FRANZ.TabIndex = 13
        Me.CB_FRANZ.Text = "Sprachvariante Französisch"
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Die Sprachvariante wird auf Französisch umgestellt!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_FRANZ, UltraToolTipInfo15)
        Me.CB_FRANZ.UseVisualStyleBackColor = True
        '
        'UD_SS
        '
        Me.UD_SS.Location = New System.Drawing.Point(20, 205)
        Me.UD_SS.Margin = New System.Windows.Forms.Padding(4)
        Me.UD_SS.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.UD_SS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UD_SS.Name = "UD_SS"
        Me.UD_SS.Size = New System.Drawing.Size(53, 20)
        Me.UD_SS.TabIndex = 18
        UltraToolTipInfo5.ToolTipText = "Strichstärke der jeweils markierten Zelle"
        Me.UTOOLTIP.SetUltraToolTip(Me.UD_SS, UltraToolTipInfo5)
        Me.UD_SS.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'EPZI_Label
        '
        Me.EPZI_Label.iBSMerkmal01 = Nothing
        Me.EPZI_Label.iBSMerkmal02 = Nothing
        Me.EPZI_Label.Location = New System.Drawing.Point(81, 202)
        Me.EPZI_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EPZI_Label.Name = "EPZI_Label"
        Me.EPZI_Label.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EPZI_Label.Size = New System.Drawing.Size(258, 25)
        Me.EPZI_Label.TabIndex = 289
        Me.EPZI_Label.Text = "Strichstärke Markierte Zelle"
        Me.EPZI_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_TT
        '
        Me.CB_TT.iBSMerkmal01 = Nothing
        Me.CB_TT.iBSMerkmal02 = Nothing
        Me.CB_TT.Location = New System.Drawing.Point(20, 52)
        Me.CB_TT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_TT.Name = "CB_TT"
        Me.CB_TT.Size = New System.Drawing.Size(243, 25)
        Me.CB_TT.TabIndex = 11
        Me.CB_TT.Text = "Tooltips anzeigen Verzögerung->"
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Tooltips werden angezeigt [Standard]"
        UltraToolTipInfo8.ToolTipTitle = "Tooltip"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_TT, UltraToolTipInfo8)
        Me.CB_TT.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(20, 102)
        Me.CB_PDF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.Size = New System.Drawing.Size(190, 25)
        Me.CB_PDF.TabIndex = 14
        Me.CB_PDF.Text = "Druckvoreinstellung PDF"
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Die Druckvoreinstellung für PDF Format"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo11)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_AUTO
        '
        Me.CB_AUTO.iBSMerkmal01 = Nothing
        Me.CB_AUTO.iBSMerkmal02 = Nothing
        Me.CB_AUTO.Location = New System.Drawing.Point(20, 127)
        Me.CB_AUTO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AUTO.Name = "CB_AUTO"
        Me.CB_AUTO.Size = New System.Drawing.Size(176, 25)
        Me.CB_AUTO.TabIndex = 15
        Me.CB_AUTO.Text = "AutoArchivierung"
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Beim Ende der Bauauftragsrechnung werden alle bearbeiteten Projekte au" & _
            "tomatisch archiviert."
        UltraToolTipInfo14.ToolTipTitle = "Archivierung"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AUTO, UltraToolTipInfo14)
        Me.CB_AUTO.UseVisualStyleBackColor = True
        '
        'CB_KA
        '
        Me.CB_KA.iBSMerkmal01 = Nothing
        Me.CB_KA.iBSMerkmal02 = Nothing
        Me.CB_KA.Location = New System.Drawing.Point(14, 109)
        Me.CB_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KA.Name = "CB_KA"
        Me.CB_KA.Size = New System.Drawing.Size(622, 25)
        Me.CB_KA.TabIndex = 40
        Me.CB_KA.Text = "Nur eigene Projekte anzeigen [Voraussetzung: Anmeldename = Bauleiter oder Kalkula" & _
            "tor]"
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Es werden nur diejenigen Projekte angezeigt, bei denen der Benutzernam" & _
            "e [=Anmeldename] mit dem Namen im Feld 'Kalkulator' oder 'Bauleiter' übereinsti" & _
            "mmt!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KA, UltraToolTipInfo1)
        Me.CB_KA.UseVisualStyleBackColor = True
        '
        'PR_BIS5
        '
        Me.PR_BIS5.AutoSize = False
        Me.PR_BIS5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_BIS5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_BIS5.iBSAutoSelect = False
        Me.PR_BIS5.iBSFNr = 0
        Me.PR_BIS5.iBSMerkmal01 = Nothing
        Me.PR_BIS5.iBSMerkmal02 = Nothing
        Me.PR_BIS5.iBSPruefStatus = Nothing
        Me.PR_BIS5.iBSSMOD_ok = False
        Me.PR_BIS5.Location = New System.Drawing.Point(650, 53)
        Me.PR_BIS5.MaxLength = 10
        Me.PR_BIS5.Name = "PR_BIS5"
        Me.PR_BIS5.Size = New System.Drawing.Size(10, 25)
        Me.PR_BIS5.TabIndex = 59
        Me.PR_BIS5.TabStop = False
        UltraToolTipInfo2.ToolTipText = "Die Anzeige der Projekte erfolgt bis zu diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_BIS5, UltraToolTipInfo2)
        Me.PR_BIS5.Visible = False
        Me.PR_BIS5.WordWrap = False
        '
        'PR_VON5
        '
        Me.PR_VON5.AutoSize = False
        Me.PR_VON5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_VON5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_VON5.iBSAutoSelect = False
        Me.PR_VON5.iBSFNr = 0
        Me.PR_VON5.iBSMerkmal01 = Nothing
        Me.PR_VON5.iBSMerkmal02 = Nothing
        Me.PR_VON5.iBSPruefStatus = Nothing
        Me.PR_VON5.iBSSMOD_ok = False
        Me.PR_VON5.Location = New System.Drawing.Point(640, 53)
        Me.PR_VON5.MaxLength = 10
        Me.PR_VON5.Name = "PR_VON5"
        Me.PR_VON5.Size = New System.Drawing.Size(10, 25)
        Me.PR_VON5.TabIndex = 58
        Me.PR_VON5.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Die Anzeige der Projekte erfolgt ab diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_VON5, UltraToolTipInfo3)
        Me.PR_VON5.Visible = False
        Me.PR_VON5.WordWrap = False
        '
        'PR_BIS4
        '
        Me.PR_BIS4.AutoSize = False
        Me.PR_BIS4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_BIS4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_BIS4.iBSAutoSelect = False
        Me.PR_BIS4.iBSFNr = 0
        Me.PR_BIS4.iBSMerkmal01 = Nothing
        Me.PR_BIS4.iBSMerkmal02 = Nothing
        Me.PR_BIS4.iBSPruefStatus = Nothing
        Me.PR_BIS4.iBSSMOD_ok = False
        Me.PR_BIS4.Location = New System.Drawing.Point(630, 53)
        Me.PR_BIS4.MaxLength = 10
        Me.PR_BIS4.Name = "PR_BIS4"
        Me.PR_BIS4.Size = New System.Drawing.Size(10, 25)
        Me.PR_BIS4.TabIndex = 57
        Me.PR_BIS4.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Die Anzeige der Projekte erfolgt bis zu diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_BIS4, UltraToolTipInfo4)
        Me.PR_BIS4.Visible = False
        Me.PR_BIS4.WordWrap = False
        '
        'PR_VON4
        '
        Me.PR_VON4.AutoSize = False
        Me.PR_VON4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_VON4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_VON4.iBSAutoSelect = False
        Me.PR_VON4.iBSFNr = 0
        Me.PR_VON4.iBSMerkmal01 = Nothing
        Me.PR_VON4.iBSMerkmal02 = Nothing
        Me.PR_VON4.iBSPruefStatus = Nothing
        Me.PR_VON4.iBSSMOD_ok = False
        Me.PR_VON4.Location = New System.Drawing.Point(620, 53)
        Me.PR_VON4.MaxLength = 10
        Me.PR_VON4.Name = "PR_VON4"
        Me.PR_VON4.Size = New System.Drawing.Size(10, 25)
        Me.PR_VON4.TabIndex = 56
        Me.PR_VON4.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Die Anzeige der Projekte erfolgt ab diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_VON4, UltraToolTipInfo6)
        Me.PR_VON4.Visible = False
        Me.PR_VON4.WordWrap = False
        '
        'PR_BIS3
        '
        Me.PR_BIS3.AutoSize = False
        Me.PR_BIS3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_BIS3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_BIS3.iBSAutoSelect = False
        Me.PR_BIS3.iBSFNr = 0
        Me.PR_BIS3.iBSMerkmal01 = Nothing
        Me.PR_BIS3.iBSMerkmal02 = Nothing
        Me.PR_BIS3.iBSPruefStatus = Nothing
        Me.PR_BIS3.iBSSMOD_ok = False
        Me.PR_BIS3.Location = New System.Drawing.Point(610, 53)
        Me.PR_BIS3.MaxLength = 10
        Me.PR_BIS3.Name = "PR_BIS3"
        Me.PR_BIS3.Size = New System.Drawing.Size(10, 25)
        Me.PR_BIS3.TabIndex = 55
        Me.PR_BIS3.TabStop = False
        UltraToolTipInfo7.ToolTipText = "Die Anzeige der Projekte erfolgt bis zu diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_BIS3, UltraToolTipInfo7)
        Me.PR_BIS3.Visible = False
        Me.PR_BIS3.WordWrap = False
        '
        'PR_VON3
        '
        Me.PR_VON3.AutoSize = False
        Me.PR_VON3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_VON3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_VON3.iBSAutoSelect = False
        Me.PR_VON3.iBSFNr = 0
        Me.PR_VON3.iBSMerkmal01 = Nothing
        Me.PR_VON3.iBSMerkmal02 = Nothing
        Me.PR_VON3.iBSPruefStatus = Nothing
        Me.PR_VON3.iBSSMOD_ok = False
        Me.PR_VON3.Location = New System.Drawing.Point(600, 53)
        Me.PR_VON3.MaxLength = 10
        Me.PR_VON3.Name = "PR_VON3"
        Me.PR_VON3.Size = New System.Drawing.Size(10, 25)
        Me.PR_VON3.TabIndex = 54
        Me.PR_VON3.TabStop = False
        UltraToolTipInfo9.ToolTipText = "Die Anzeige der Projekte erfolgt ab diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_VON3, UltraToolTipInfo9)
        Me.PR_VON3.Visible = False
        Me.PR_VON3.WordWrap = False
        '
        'PR_BIS2
        '
        Me.PR_BIS2.AutoSize = False
        Me.PR_BIS2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_BIS2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_BIS2.iBSAutoSelect = False
        Me.PR_BIS2.iBSFNr = 0
        Me.PR_BIS2.iBSMerkmal01 = Nothing
        Me.PR_BIS2.iBSMerkmal02 = Nothing
        Me.PR_BIS2.iBSPruefStatus = Nothing
        Me.PR_BIS2.iBSSMOD_ok = False
        Me.PR_BIS2.Location = New System.Drawing.Point(480, 53)
        Me.PR_BIS2.MaxLength = 10
        Me.PR_BIS2.Name = "PR_BIS2"
        Me.PR_BIS2.Size = New System.Drawing.Size(120, 25)
        Me.PR_BIS2.TabIndex = 35
        UltraToolTipInfo10.ToolTipText = "Die Anzeige der Projekte erfolgt bis zu diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_BIS2, UltraToolTipInfo10)
        Me.PR_BIS2.WordWrap = False
        '
        'PR_VON2
        '
        Me.PR_VON2.AutoSize = False
        Me.PR_VON2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_VON2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_VON2.iBSAutoSelect = False
        Me.PR_VON2.iBSFNr = 0
        Me.PR_VON2.iBSMerkmal01 = Nothing
        Me.PR_VON2.iBSMerkmal02 = Nothing
        Me.PR_VON2.iBSPruefStatus = Nothing
        Me.PR_VON2.iBSSMOD_ok = False
        Me.PR_VON2.Location = New System.Drawing.Point(360, 53)
        Me.PR_VON2.MaxLength = 10
        Me.PR_VON2.Name = "PR_VON2"
        Me.PR_VON2.Size = New System.Drawing.Size(120, 25)
        Me.PR_VON2.TabIndex = 34
        UltraToolTipInfo12.ToolTipText = "Die Anzeige der Projekte erfolgt ab diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_VON2, UltraToolTipInfo12)
        Me.PR_VON2.WordWrap = False
        '
        'PR_BIS1
        '
        Me.PR_BIS1.AutoSize = False
        Me.PR_BIS1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_BIS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_BIS1.iBSAutoSelect = False
        Me.PR_BIS1.iBSFNr = 0
        Me.PR_BIS1.iBSMerkmal01 = Nothing
        Me.PR_BIS1.iBSMerkmal02 = Nothing
        Me.PR_BIS1.iBSPruefStatus = Nothing
        Me.PR_BIS1.iBSSMOD_ok = False
        Me.PR_BIS1.Location = New System.Drawing.Point(240, 53)
        Me.PR_BIS1.MaxLength = 10
        Me.PR_BIS1.Name = "PR_BIS1"
        Me.PR_BIS1.Size = New System.Drawing.Size(120, 25)
        Me.PR_BIS1.TabIndex = 33
        UltraToolTipInfo13.ToolTipText = "Die Anzeige der Projekte erfolgt bis zu diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_BIS1, UltraToolTipInfo13)
        Me.PR_BIS1.WordWrap = False
        '
        'PR_VON1
        '
        Me.PR_VON1.AutoSize = False
        Me.PR_VON1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_VON1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_VON1.iBSAutoSelect = False
        Me.PR_VON1.iBSFNr = 0
        Me.PR_VON1.iBSMerkmal01 = Nothing
        Me.PR_VON1.iBSMerkmal02 = Nothing
        Me.PR_VON1.iBSPruefStatus = Nothing
        Me.PR_VON1.iBSSMOD_ok = False
        Me.PR_VON1.Location = New System.Drawing.Point(120, 53)
        Me.PR_VON1.MaxLength = 10
        Me.PR_VON1.Name = "PR_VON1"
        Me.PR_VON1.Size = New System.Drawing.Size(120, 25)
        Me.PR_VON1.TabIndex = 32
        UltraToolTipInfo16.ToolTipText = "Die Anzeige der Projekte erfolgt ab diesem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PR_VON1, UltraToolTipInfo16)
        Me.PR_VON1.WordWrap = False
        '
        'DD_STA1
        '
        Me.DD_STA1.AutoSize = False
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STA1.DisplayLayout.Appearance = Appearance9
        Me.DD_STA1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STA1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA1.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.DD_STA1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA1.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.DD_STA1.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STA1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_STA1.DisplayLayout.Override.ActiveCellAppearance = Appearance15
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_STA1.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.DD_STA1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_STA1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.DD_STA1.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_STA1.DisplayLayout.Override.CellAppearance = Appearance16
        Me.DD_STA1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_STA1.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA1.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance17.TextHAlignAsString = "Left"
        Me.DD_STA1.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.DD_STA1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_STA1.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.DD_STA1.DisplayLayout.Override.RowAppearance = Appearance19
        Me.DD_STA1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_STA1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.DD_STA1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.DD_STA1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_STA1.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_STA1.iBSMerkmal01 = Nothing
        Me.DD_STA1.iBSMerkmal02 = Nothing
        Me.DD_STA1.Location = New System.Drawing.Point(120, 78)
        Me.DD_STA1.Name = "DD_STA1"
        Me.DD_STA1.Size = New System.Drawing.Size(240, 25)
        Me.DD_STA1.TabIndex = 36
        UltraToolTipInfo17.ToolTipTextFormatted = "Es werden nur Projekte mit diesem Projektstatus angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_STA1, UltraToolTipInfo17)
        '
        'DD_STA2
        '
        Me.DD_STA2.AutoSize = False
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STA2.DisplayLayout.Appearance = Appearance1
        Me.DD_STA2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STA2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA2.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DD_STA2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA2.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DD_STA2.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STA2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_STA2.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_STA2.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DD_STA2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_STA2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DD_STA2.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_STA2.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DD_STA2.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_STA2.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA2.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance21.TextHAlignAsString = "Left"
        Me.DD_STA2.DisplayLayout.Override.HeaderAppearance = Appearance21
        Me.DD_STA2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_STA2.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.DD_STA2.DisplayLayout.Override.RowAppearance = Appearance23
        Me.DD_STA2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_STA2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.DD_STA2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.DD_STA2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_STA2.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_STA2.iBSMerkmal01 = Nothing
        Me.DD_STA2.iBSMerkmal02 = Nothing
        Me.DD_STA2.Location = New System.Drawing.Point(360, 78)
        Me.DD_STA2.Name = "DD_STA2"
        Me.DD_STA2.Size = New System.Drawing.Size(240, 25)
        Me.DD_STA2.TabIndex = 310
        Me.DD_STA2.TabStop = False
        UltraToolTipInfo18.ToolTipTextFormatted = "Projekte mit diesem Projektstatus werden <span style=""text-decoration:underline;"">" & _
            "nicht</span> angezeigt!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_STA2, UltraToolTipInfo18)
        '
        'DD_STA3
        '
        Me.DD_STA3.AutoSize = False
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STA3.DisplayLayout.Appearance = Appearance25
        Me.DD_STA3.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STA3.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA3.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA3.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.DD_STA3.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA3.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.DD_STA3.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_STA3.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_STA3.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_STA3.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.DD_STA3.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_STA3.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.DD_STA3.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Appearance31.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_STA3.DisplayLayout.Override.CellAppearance = Appearance31
        Me.DD_STA3.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_STA3.DisplayLayout.Override.CellPadding = 0
        Appearance32.BackColor = System.Drawing.SystemColors.Control
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA3.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance33.TextHAlignAsString = "Left"
        Me.DD_STA3.DisplayLayout.Override.HeaderAppearance = Appearance33
        Me.DD_STA3.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_STA3.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.DD_STA3.DisplayLayout.Override.RowAppearance = Appearance35
        Me.DD_STA3.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_STA3.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.DD_STA3.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.DD_STA3.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_STA3.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_STA3.iBSMerkmal01 = Nothing
        Me.DD_STA3.iBSMerkmal02 = Nothing
        Me.DD_STA3.Location = New System.Drawing.Point(608, 77)
        Me.DD_STA3.Name = "DD_STA3"
        Me.DD_STA3.Size = New System.Drawing.Size(10, 25)
        Me.DD_STA3.TabIndex = 312
        Me.DD_STA3.TabStop = False
        UltraToolTipInfo19.ToolTipText = "Es werden nur Projekte mit diesem Projektstatus angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_STA3, UltraToolTipInfo19)
        Me.DD_STA3.Visible = False
        '
        'DD_STA4
        '
        Me.DD_STA4.AutoSize = False
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_STA4.DisplayLayout.Appearance = Appearance37
        Me.DD_STA4.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_STA4.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_STA4.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_STA4.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.DD_STA4.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    End Sub

End Class
