Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "Mengenherkunft: ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "XRechnung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "eMail", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Identnummer Bauherr", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.None, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL350))
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Me.DD_MKZ.DisplayLayout.Override.CardAreaAppearance = Appearance1
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Appearance2.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_MKZ.DisplayLayout.Override.CellAppearance = Appearance2
        Me.DD_MKZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.DD_MKZ.DisplayLayout.Override.CellPadding = 0
        Appearance3.BackColor = System.Drawing.SystemColors.Control
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_MKZ.DisplayLayout.Override.GroupByRowAppearance = Appearance3
        Appearance4.TextHAlignAsString = "Left"
        Me.DD_MKZ.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.DD_MKZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_MKZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Me.DD_MKZ.DisplayLayout.Override.RowAppearance = Appearance5
        Me.DD_MKZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_MKZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance6
        Me.DD_MKZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_MKZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_MKZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_MKZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_MKZ.iBSMerkmal01 = Nothing
        Me.DD_MKZ.iBSMerkmal02 = Nothing
        Me.DD_MKZ.Location = New System.Drawing.Point(116, 83)
        Me.DD_MKZ.Name = "DD_MKZ"
        Me.DD_MKZ.Size = New System.Drawing.Size(440, 25)
        Me.DD_MKZ.TabIndex = 4
        UltraToolTipInfo1.ToolTipTextFormatted = "Die Quelle der Fakturmengen: Schnellfaktura, Mengenermittung..."
        UltraToolTipInfo1.ToolTipTitle = "Mengenherkunft: "
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_MKZ, UltraToolTipInfo1)
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1045)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CB_QUER)
        Me.Panel1.Controls.Add(Me.CB_UBL)
        Me.Panel1.Controls.Add(Me.ZTANZ)
        Me.Panel1.Controls.Add(Me.CB_RNR)
        Me.Panel1.Controls.Add(Me.IBSLabel5)
        Me.Panel1.Controls.Add(Me.MWKORR)
        Me.Panel1.Controls.Add(Me.B_EM)
        Me.Panel1.Controls.Add(Me.DD_BANK)
        Me.Panel1.Controls.Add(Me.CB_XRECHNUNG)
        Me.Panel1.Controls.Add(Me.EXAUS)
        Me.Panel1.Controls.Add(Me.CB_ZUG)
        Me.Panel1.Controls.Add(Me.CB_BLASU)
        Me.Panel1.Controls.Add(Me.B_TB_VER)
        Me.Panel1.Controls.Add(Me.B_ALLE)
        Me.Panel1.Controls.Add(Me.B_KTR)
        Me.Panel1.Controls.Add(Me.TBNR)
        Me.Panel1.Controls.Add(Me.BAUHERR1)
        Me.Panel1.Controls.Add(Me.B_VONBIS)
        Me.Panel1.Controls.Add(Me.POS_BIS)
        Me.Panel1.Controls.Add(Me.ST1_BIS)
        Me.Panel1.Controls.Add(Me.RTB)
        Me.Panel1.Controls.Add(Me.ST2_BIS)
        Me.Panel1.Controls.Add(Me.ST3_BIS)
        Me.Panel1.Controls.Add(Me.ST4_BIS)
        Me.Panel1.Controls.Add(Me.ST5_BIS)
        Me.Panel1.Controls.Add(Me.LB_BIS)
        Me.Panel1.Controls.Add(Me.POS_VON)
        Me.Panel1.Controls.Add(Me.ST1_VON)
        Me.Panel1.Controls.Add(Me.ST2_VON)
        Me.Panel1.Controls.Add(Me.ST3_VON)
        Me.Panel1.Controls.Add(Me.ST4_VON)
        Me.Panel1.Controls.Add(Me.ST5_VON)
        Me.Panel1.Controls.Add(Me.LB_VON)
        Me.Panel1.Controls.Add(Me.CB_VT_AKTIV)
        Me.Panel1.Controls.Add(Me.IBSLabel2)
        Me.Panel1.Controls.Add(Me.BUMO)
        Me.Panel1.Controls.Add(Me.CB_GRAFIK)
        Me.Panel1.Controls.Add(Me.DRANZ)
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.CB_MRA)
        Me.Panel1.Controls.Add(Me.B_VT)
        Me.Panel1.Controls.Add(Me.BABZUG)
        Me.Panel1.Controls.Add(Me.LB_Bruttoabzug)
        Me.Panel1.Controls.Add(Me.DD_BKR)
        Me.Panel1.Controls.Add(Me.B_TB_LOE)
        Me.Panel1.Controls.Add(Me.IBSLabel1)
        Me.Panel1.Controls.Add(Me.H_TB)
        Me.Panel1.Controls.Add(Me.B_TB)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox4)
        Me.Panel1.Controls.Add(Me.AUF_MA)
        Me.Panel1.Controls.Add(Me.AUF_LO)
        Me.Panel1.Controls.Add(Me.CB_AUF)
        Me.Panel1.Controls.Add(Me.CB_ANL)
        Me.Panel1.Controls.Add(Me.B_NEU)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Controls.Add(Me.CB_SS)
        Me.Panel1.Controls.Add(Me.CB_WARTEN)
        Me.Panel1.Controls.Add(Me.IBSLabel12)
        Me.Panel1.Controls.Add(Me.DD_KTR)
        Me.Panel1.Controls.Add(Me.CB_AOZ)
        Me.Panel1.Controls.Add(Me.SB_VT)
        Me.Panel1.Controls.Add(Me.B_KABAZ111)
        Me.Panel1.Controls.Add(Me.BAUHERR)
        Me.Panel1.Controls.Add(Me.PLANER)
        Me.Panel1.Controls.Add(Me.CB_AEZ)
        Me.Panel1.Controls.Add(Me.B_TAUSCHEN)
        Me.Panel1.Controls.Add(Me.CB_LT)
        Me.Panel1.Controls.Add(Me.IBSLabel21)
        Me.Panel1.Controls.Add(Me.H_KOM2)
        Me.Panel1.Controls.Add(Me.B_PLANER)
        Me.Panel1.Controls.Add(Me.LB_Kommentar)
        Me.Panel1.Controls.Add(Me.B_BAUHERR)
        Me.Panel1.Controls.Add(Me.H_KOM1)
        Me.Panel1.Controls.Add(Me.IBSLabel32)
        Me.Panel1.Controls.Add(Me.LB_Ausführung)
        Me.Panel1.Controls.Add(Me.H_BLBIS)
        Me.Panel1.Controls.Add(Me.H_BLVON)
        Me.Panel1.Controls.Add(Me.IBSLabel7)
        Me.Panel1.Controls.Add(Me.H_LDATUM)
        Me.Panel1.Controls.Add(Me.LB_Überschrift)
        Me.Panel1.Controls.Add(Me.BLANZ)
        Me.Panel1.Controls.Add(Me.REANZ)
        Me.Panel1.Controls.Add(Me.IBSLabel6)
        Me.Panel1.Controls.Add(Me.DD_MKZ)
        Me.Panel1.Controls.Add(Me.SB_ARNR)
        Me.Panel1.Controls.Add(Me.H_BNR)
        Me.Panel1.Controls.Add(Me.GB_AUS)
        Me.Panel1.Controls.Add(Me.LB_UnserZeichen)
        Me.Panel1.Controls.Add(Me.H_UZEI)
        Me.Panel1.Controls.Add(Me.H_DATUM)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox3)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.SB_NRBIS)
        Me.Panel1.Controls.Add(Me.SB_NRVON)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.H_TEXT)
        Me.Panel1.Controls.Add(Me.DD_ART)
        Me.Panel1.Controls.Add(Me.IBSLabel3)
        Me.Panel1.Controls.Add(Me.LB_Belegnummer)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(2, 5)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(995, 716)
        Me.Panel1.TabIndex = 263
        '
        'CB_QUER
        '
        Me.CB_QUER.iBSMerkmal01 = Nothing
        Me.CB_QUER.iBSMerkmal02 = Nothing
        Me.CB_QUER.Location = New System.Drawing.Point(358, 652)
        Me.CB_QUER.Name = "CB_QUER"
        Me.CB_QUER.Size = New System.Drawing.Size(120, 25)
        Me.CB_QUER.TabIndex = 902
        Me.CB_QUER.Text = "Hoch+Querformat"
        Me.CB_QUER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipTextFormatted = "<span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration: underline;" & Global.Microsoft.VisualBasic.ChrW(34) & ">Aktiviert: <span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration: none;" & Global.Microsoft.VisualBasic.ChrW(34) & ">Die Ausgabe ka" &
    "nn sowohl Hoch- als auch Querformat enthalten.</span></span> <br/>"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_QUER, UltraToolTipInfo2)
        Me.CB_QUER.UseVisualStyleBackColor = True
        '
        'CB_UBL
        '
        Me.CB_UBL.iBSMerkmal01 = Nothing
        Me.CB_UBL.iBSMerkmal02 = Nothing
        Me.CB_UBL.Location = New System.Drawing.Point(786, 652)
        Me.CB_UBL.Name = "CB_UBL"
        Me.CB_UBL.Size = New System.Drawing.Size(20, 25)
        Me.CB_UBL.TabIndex = 460
        Me.CB_UBL.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "<span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration:underline;" & Global.Microsoft.VisualBasic.ChrW(34) & ">Aktiviert:</span> <br/>Die XRechnung wird im <span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-" &
    "decoration:underline;" & Global.Microsoft.VisualBasic.ChrW(34) & ">UBL Format</span> ausgegeben."
        UltraToolTipInfo3.ToolTipTitle = "XRechnung"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UBL, UltraToolTipInfo3)
        Me.CB_UBL.UseVisualStyleBackColor = True
        '
        'ZTANZ
        '
        '
        'ZTANZ.DisplayLayout
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZTANZ.DisplayLayout.Appearance = Appearance7
        Me.ZTANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZTANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.ZTANZ.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZTANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.ZTANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZTANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.ZTANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ZTANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZTANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZTANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.ZTANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZTANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Me.ZTANZ.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZTANZ.DisplayLayout.Override.CellAppearance = Appearance14
        Me.ZTANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.ZTANZ.DisplayLayout.Override.CellPadding = 0
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.ZTANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance15
        Appearance16.TextHAlignAsString = "Left"
        Me.ZTANZ.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.ZTANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ZTANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Me.ZTANZ.DisplayLayout.Override.RowAppearance = Appearance17
        Me.ZTANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZTANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance18
        Me.ZTANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZTANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZTANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZTANZ.iBSHilfe_Einsprung = Nothing
        Me.ZTANZ.iBSMerkmal01 = Nothing
        Me.ZTANZ.iBSMerkmal02 = Nothing
        Me.ZTANZ.Location = New System.Drawing.Point(578, 517)
        Me.ZTANZ.Name = "ZTANZ"
        Me.ZTANZ.Size = New System.Drawing.Size(117, 80)
        Me.ZTANZ.TabIndex = 875
        UltraToolTipInfo4.ToolTipTextFormatted = "Zusatztexte 1,...,5 aus dem Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.ZTANZ, UltraToolTipInfo4)
        Me.ZTANZ.Visible = False
        '
        'CB_RNR
        '
        Me.CB_RNR.iBSMerkmal01 = Nothing
        Me.CB_RNR.iBSMerkmal02 = Nothing
        Me.CB_RNR.Location = New System.Drawing.Point(484, 58)
        Me.CB_RNR.Name = "CB_RNR"
        Me.CB_RNR.Size = New System.Drawing.Size(20, 25)
        Me.CB_RNR.TabIndex = 110
        Me.CB_RNR.TabStop = False
        UltraToolTipInfo5.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo8.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RNR, UltraToolTipInfo5)
        Me.CB_RNR.UseVisualStyleBackColor = True
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(529, 379)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(10, 25)
        Me.IBSLabel5.TabIndex = 901
        Me.IBSLabel5.Text = "|"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MWKORR
        '
        Me.MWKORR.AutoSize = False
        Me.MWKORR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MWKORR.iBSAutoSelect = False
        Me.MWKORR.iBSFNr = 0
        Me.MWKORR.iBSMerkmal01 = Nothing
        Me.MWKORR.iBSMerkmal02 = Nothing
        Me.MWKORR.iBSPruefStatus = Nothing
        Me.MWKORR.iBSSMOD_ok = False
        Me.MWKORR.Location = New System.Drawing.Point(498, 461)
        Me.MWKORR.Margin = New System.Windows.Forms.Padding(4)
        Me.MWKORR.MaxLength = 40
        Me.MWKORR.Name = "MWKORR"
        Me.MWKORR.Size = New System.Drawing.Size(63, 25)
        Me.MWKORR.TabIndex = 900
        UltraToolTipInfo6.ToolTipTextFormatted = "Mehrwertsteuerkorrekturbetrag."
        Me.UTOOLTIP.SetUltraToolTip(Me.MWKORR, UltraToolTipInfo6)
        Me.MWKORR.Visible = False
        Me.MWKORR.WordWrap = False
        '
        'B_EM
        '
        Me.B_EM.Image = My.Resources.Resources.docs_16
        Me.B_EM.Location = New System.Drawing.Point(957, 652)
        Me.B_EM.Name = "B_EM"
        Me.B_EM.Size = New System.Drawing.Size(26, 25)
        Me.B_EM.TabIndex = 899
        UltraToolTipInfo7.ToolTipTextFormatted = "Hier wird das Anschreiben für die eMail verwaltet, wenn die Ausgabe XRechnung ak" &
    "tiviert ist."
        UltraToolTipInfo7.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EM, UltraToolTipInfo7)
        Me.B_EM.UseVisualStyleBackColor = True
        '
        'DD_BANK
        '
        Me.DD_BANK.FormattingEnabled = True
        Me.DD_BANK.Location = New System.Drawing.Point(815, 653)
        Me.DD_BANK.MaxLength = 255
        Me.DD_BANK.Name = "DD_BANK"
        Me.DD_BANK.Size = New System.Drawing.Size(140, 21)
        Me.DD_BANK.TabIndex = 898
        UltraToolTipInfo8.ToolTipTextFormatted = "<span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration:none;" & Global.Microsoft.VisualBasic.ChrW(34) & ">Die Bankdaten der <span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration:underline;" & Global.Microsoft.VisualBasic.ChrW(34) & ">eigenen</span> Firma.</span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_BANK, UltraToolTipInfo8)
        '
        'CB_XRECHNUNG
        '
        Me.CB_XRECHNUNG.BackColor = System.Drawing.SystemColors.Control
        Me.CB_XRECHNUNG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_XRECHNUNG.iBSMerkmal01 = Nothing
        Me.CB_XRECHNUNG.iBSMerkmal02 = Nothing
        Me.CB_XRECHNUNG.Location = New System.Drawing.Point(675, 652)
        Me.CB_XRECHNUNG.Name = "CB_XRECHNUNG"
        Me.CB_XRECHNUNG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_XRECHNUNG.Size = New System.Drawing.Size(105, 25)
        Me.CB_XRECHNUNG.TabIndex = 897
        Me.CB_XRECHNUNG.TabStop = False
        Me.CB_XRECHNUNG.Text = "XRechnung"
        Me.CB_XRECHNUNG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo12.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_XRECHNUNG, UltraToolTipInfo9)
        Me.CB_XRECHNUNG.UseVisualStyleBackColor = False
        '
        'EXAUS
        '
        Me.EXAUS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'EXAUS.DisplayLayout
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EXAUS.DisplayLayout.Appearance = Appearance19
        Me.EXAUS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EXAUS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.EXAUS.DisplayLayout.GroupByBox.Appearance = Appearance20
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EXAUS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
        Me.EXAUS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance22.BackColor2 = System.Drawing.SystemColors.Control
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EXAUS.DisplayLayout.GroupByBox.PromptAppearance = Appearance22
        Me.EXAUS.DisplayLayout.MaxColScrollRegions = 1
        Me.EXAUS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EXAUS.DisplayLayout.Override.ActiveCellAppearance = Appearance23
        Appearance24.BackColor = System.Drawing.SystemColors.Highlight
        Appearance24.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EXAUS.DisplayLayout.Override.ActiveRowAppearance = Appearance24
        Me.EXAUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EXAUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.EXAUS.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Appearance26.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EXAUS.DisplayLayout.Override.CellAppearance = Appearance26
        Me.EXAUS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.EXAUS.DisplayLayout.Override.CellPadding = 0
        Appearance27.BackColor = System.Drawing.SystemColors.Control
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.EXAUS.DisplayLayout.Override.GroupByRowAppearance = Appearance27
        Appearance28.TextHAlignAsString = "Left"
        Me.EXAUS.DisplayLayout.Override.HeaderAppearance = Appearance28
        Me.EXAUS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EXAUS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Me.EXAUS.DisplayLayout.Override.RowAppearance = Appearance29
        Me.EXAUS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EXAUS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.EXAUS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EXAUS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EXAUS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EXAUS.iBSHilfe_Einsprung = Nothing
        Me.EXAUS.iBSMerkmal01 = Nothing
        Me.EXAUS.iBSMerkmal02 = Nothing
        Me.EXAUS.Location = New System.Drawing.Point(795, 87)
        Me.EXAUS.Name = "EXAUS"
        Me.EXAUS.Size = New System.Drawing.Size(117, 148)
        Me.EXAUS.TabIndex = 896
        Me.EXAUS.Visible = False
        '
        'CB_ZUG
        '
        Me.CB_ZUG.BackColor = System.Drawing.SystemColors.Control
        Me.CB_ZUG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ZUG.iBSMerkmal01 = Nothing
        Me.CB_ZUG.iBSMerkmal02 = Nothing
        Me.CB_ZUG.Location = New System.Drawing.Point(557, 652)
        Me.CB_ZUG.Name = "CB_ZUG"
        Me.CB_ZUG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZUG.Size = New System.Drawing.Size(110, 25)
        Me.CB_ZUG.TabIndex = 54
        Me.CB_ZUG.TabStop = False
        Me.CB_ZUG.Text = "ZUGFeRD"
        Me.CB_ZUG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo10.ToolTipTextFormatted = "<span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration:underline;" & Global.Microsoft.VisualBasic.ChrW(34) & ">Aktiviert:</span> <br/>ZUGFeRD Integration (=Zentraler User Guide des Forums elektronis" &
    "che Rechnung Deutschland) (=PDF mit integrierter XML)"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZUG, UltraToolTipInfo10)
        Me.CB_ZUG.UseVisualStyleBackColor = False
        '
        'CB_BLASU
        '
        Me.CB_BLASU.iBSMerkmal01 = Nothing
        Me.CB_BLASU.iBSMerkmal02 = Nothing
        Me.CB_BLASU.Location = New System.Drawing.Point(541, 381)
        Me.CB_BLASU.Name = "CB_BLASU"
        Me.CB_BLASU.Size = New System.Drawing.Size(20, 25)
        Me.CB_BLASU.TabIndex = 29
        Me.CB_BLASU.TabStop = False
        UltraToolTipInfo11.ToolTipTextFormatted = "<span style=" & Global.Microsoft.VisualBasic.ChrW(34) & "text-decoration:underline;" & Global.Microsoft.VisualBasic.ChrW(34) & ">Aktiviert:</span> <br/>Ermittlung und Ausgabe der Blattsummen (Hinweis: Druckgruppen " &
    "650, 652 und 659!)."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BLASU, UltraToolTipInfo11)
        Me.CB_BLASU.UseVisualStyleBackColor = True
        '
        'B_TB_VER
        '
        Me.B_TB_VER.Image = My.Resources.Resources.edit_16
        Me.B_TB_VER.Location = New System.Drawing.Point(920, 488)
        Me.B_TB_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_TB_VER.Name = "B_TB_VER"
        Me.B_TB_VER.Size = New System.Drawing.Size(27, 25)
        Me.B_TB_VER.TabIndex = 895
        Me.B_TB_VER.TabStop = False
        UltraToolTipInfo12.ToolTipTextFormatted = "Textbausteine verwalten."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TB_VER, UltraToolTipInfo12)
        Me.B_TB_VER.UseVisualStyleBackColor = True
        '
        'B_ALLE
        '
        Me.B_ALLE.Image = My.Resources.Resources.ref_16
        Me.B_ALLE.Location = New System.Drawing.Point(522, 286)
        Me.B_ALLE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ALLE.Name = "B_ALLE"
        Me.B_ALLE.Size = New System.Drawing.Size(36, 25)
        Me.B_ALLE.TabIndex = 894
        Me.B_ALLE.TabStop = False
        UltraToolTipInfo13.ToolTipTextFormatted = "Anzeige aller geschriebenen Rechnungen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ALLE, UltraToolTipInfo13)
        Me.B_ALLE.UseVisualStyleBackColor = True
        '
        'B_KTR
        '
        Me.B_KTR.Image = My.Resources.Resources.opts_16
        Me.B_KTR.Location = New System.Drawing.Point(486, 286)
        Me.B_KTR.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KTR.Name = "B_KTR"
        Me.B_KTR.Size = New System.Drawing.Size(36, 25)
        Me.B_KTR.TabIndex = 893
        Me.B_KTR.TabStop = False
        UltraToolTipInfo14.ToolTipTextFormatted = "Aktualisieren der geschriebenen Rechnungen mit gewähltem Kostenträger"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KTR, UltraToolTipInfo14)
        Me.B_KTR.UseVisualStyleBackColor = True
        '
        'TBNR
        '
        Me.TBNR.AutoSize = False
        Me.TBNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TBNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBNR.iBSAutoSelect = False
        Me.TBNR.iBSFNr = 0
        Me.TBNR.iBSMerkmal01 = Nothing
        Me.TBNR.iBSMerkmal02 = Nothing
        Me.TBNR.iBSPruefStatus = Nothing
        Me.TBNR.iBSSMOD_ok = False
        Me.TBNR.Location = New System.Drawing.Point(786, 488)
        Me.TBNR.Margin = New System.Windows.Forms.Padding(4)
        Me.TBNR.MaxLength = 25
        Me.TBNR.Name = "TBNR"
        Me.TBNR.Size = New System.Drawing.Size(80, 25)
        Me.TBNR.TabIndex = 892
        Me.TBNR.TabStop = False
        UltraToolTipInfo15.ToolTipTextFormatted = "Textbausteinnummer."
        Me.UTOOLTIP.SetUltraToolTip(Me.TBNR, UltraToolTipInfo15)
        '
        'BAUHERR1
        '
        Me.BAUHERR1.AutoSize = False
        Me.BAUHERR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAUHERR1.iBSAutoSelect = True
        Me.BAUHERR1.iBSFNr = 0
        Me.BAUHERR1.iBSMerkmal01 = Nothing
        Me.BAUHERR1.iBSMerkmal02 = Nothing
        Me.BAUHERR1.iBSPruefStatus = Nothing
        Me.BAUHERR1.iBSSMOD_ok = False
        Me.BAUHERR1.Location = New System.Drawing.Point(180, 489)
        Me.BAUHERR1.MaxLength = 10
        Me.BAUHERR1.Name = "BAUHERR1"
        Me.BAUHERR1.Size = New System.Drawing.Size(50, 25)
        Me.BAUHERR1.TabIndex = 891
        UltraToolTipInfo16.ToolTipText = "Identnummer Bauherr"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAUHERR1, UltraToolTipInfo16)
        Me.BAUHERR1.WordWrap = False
        '
        'B_VONBIS
        '
        Me.B_VONBIS.Image = My.Resources.Resources.ref_16
        Me.B_VONBIS.Location = New System.Drawing.Point(866, 488)
        Me.B_VONBIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VONBIS.Name = "B_VONBIS"
        Me.B_VONBIS.Size = New System.Drawing.Size(27, 25)
        Me.B_VONBIS.TabIndex = 890
        Me.B_VONBIS.TabStop = False
        UltraToolTipInfo17.ToolTipTextFormatted = "Umschalten zwischen Textbaustein und Position Von/Bis Eingabe."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VONBIS, UltraToolTipInfo17)
        Me.B_VONBIS.UseVisualStyleBackColor = True
        '
        'POS_BIS
        '
        Me.POS_BIS.AutoSize = False
        Me.POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_BIS.iBSAutoSelect = False
        Me.POS_BIS.iBSFNr = 0
        Me.POS_BIS.iBSMerkmal01 = Nothing
        Me.POS_BIS.iBSMerkmal02 = Nothing
        Me.POS_BIS.iBSPruefStatus = Nothing
        Me.POS_BIS.iBSSMOD_ok = False
        Me.POS_BIS.Location = New System.Drawing.Point(912, 567)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(65, 25)
        Me.POS_BIS.TabIndex = 887
        '
        'ST1_BIS
        '
        Me.ST1_BIS.AutoSize = False
        Me.ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_BIS.iBSAutoSelect = False
        Me.ST1_BIS.iBSFNr = 0
        Me.ST1_BIS.iBSMerkmal01 = Nothing
        Me.ST1_BIS.iBSMerkmal02 = Nothing
        Me.ST1_BIS.iBSPruefStatus = Nothing
        Me.ST1_BIS.iBSSMOD_ok = False
        Me.ST1_BIS.Location = New System.Drawing.Point(872, 567)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST1_BIS.TabIndex = 886
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(244, 356)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(64, 24)
        Me.RTB.TabIndex = 4
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'ST2_BIS
        '
        Me.ST2_BIS.AutoSize = False
        Me.ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_BIS.iBSAutoSelect = False
        Me.ST2_BIS.iBSFNr = 0
        Me.ST2_BIS.iBSMerkmal01 = Nothing
        Me.ST2_BIS.iBSMerkmal02 = Nothing
        Me.ST2_BIS.iBSPruefStatus = Nothing
        Me.ST2_BIS.iBSSMOD_ok = False
        Me.ST2_BIS.Location = New System.Drawing.Point(832, 567)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST2_BIS.TabIndex = 885
        '
        'ST3_BIS
        '
        Me.ST3_BIS.AutoSize = False
        Me.ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_BIS.iBSAutoSelect = False
        Me.ST3_BIS.iBSFNr = 0
        Me.ST3_BIS.iBSMerkmal01 = Nothing
        Me.ST3_BIS.iBSMerkmal02 = Nothing
        Me.ST3_BIS.iBSPruefStatus = Nothing
        Me.ST3_BIS.iBSSMOD_ok = False
        Me.ST3_BIS.Location = New System.Drawing.Point(792, 567)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST3_BIS.TabIndex = 884
        '
        'ST4_BIS
        '
        Me.ST4_BIS.AutoSize = False
        Me.ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_BIS.iBSAutoSelect = False
        Me.ST4_BIS.iBSFNr = 0
        Me.ST4_BIS.iBSMerkmal01 = Nothing
        Me.ST4_BIS.iBSMerkmal02 = Nothing
        Me.ST4_BIS.iBSPruefStatus = Nothing
        Me.ST4_BIS.iBSSMOD_ok = False
        Me.ST4_BIS.Location = New System.Drawing.Point(752, 567)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST4_BIS.TabIndex = 883
        '
        'ST5_BIS
        '
        Me.ST5_BIS.AutoSize = False
        Me.ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_BIS.iBSAutoSelect = False
        Me.ST5_BIS.iBSFNr = 0
        Me.ST5_BIS.iBSMerkmal01 = Nothing
        Me.ST5_BIS.iBSMerkmal02 = Nothing
        Me.ST5_BIS.iBSPruefStatus = Nothing
        Me.ST5_BIS.iBSSMOD_ok = False
        Me.ST5_BIS.Location = New System.Drawing.Point(712, 567)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST5_BIS.TabIndex = 882
        '
        'LB_BIS
        '
        Me.LB_BIS.iBSMerkmal01 = Nothing
        Me.LB_BIS.iBSMerkmal02 = Nothing
        Me.LB_BIS.Location = New System.Drawing.Point(575, 567)
        Me.LB_BIS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BIS.Name = "LB_BIS"
        Me.LB_BIS.Size = New System.Drawing.Size(113, 25)
        Me.LB_BIS.TabIndex = 889
        Me.LB_BIS.Text = "Position Bis"
        Me.LB_BIS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'POS_VON
        '
        Me.POS_VON.AutoSize = False
        Me.POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_VON.iBSAutoSelect = False
        Me.POS_VON.iBSFNr = 0
        Me.POS_VON.iBSMerkmal01 = Nothing
        Me.POS_VON.iBSMerkmal02 = Nothing
        Me.POS_VON.iBSPruefStatus = Nothing
        Me.POS_VON.iBSSMOD_ok = False
        Me.POS_VON.Location = New System.Drawing.Point(912, 539)
    End Sub

End Class
