Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich. 
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEN220))
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anlegen einer neuen TL", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der angezeigten Position in ein Referenzprojekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Projektvariablen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus dem Materialstamm", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus dem Gerätestamm", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus Stammteilleistungen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus dem Lohnstamm", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach eingestellter Stammdatenart [keine Berücksichtigung von Groß- bzw. Kleinschre" &
        "ibung]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach dem eingegebenen Suchbegriff [in allen Kategorien]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umschalten der Stammdatenanzeige [Baum<-->Liste]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Auf- bzw. Zuklappen des aktuellen Stammdatenrasters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rot=NEP Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rot=NEP Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren der Ansätze der letzten gespeicherten Position.", Infragistics.Win.ToolTipImage.Default, "Kopieren", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stundenansatz h", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stundenansatz x LV-Menge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("GP = EP x LV-Menge in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("EP in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("LV-Menge ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("VA-Menge ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kurztext der Position [Oranger Hintergrund=KZ für Ausschluß Mengen+Druck Kalkulation]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ziel-EP [=Festpreis] eingeben und mit 'Enter' auslösen. Dieser Ziel-EP überschreibt d" &
        "en kalkulierten EP!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus einem Referenzprojekt einen oder alle TL einer Position kopieren.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Blau=EFB Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.F10.Size = New System.Drawing.Size(120, 25)
        Me.F10.TabIndex = 819
        Me.F10.Text = "F10: Neue TL"
        UltraToolTipInfo16.ToolTipText = "Anlegen einer neuen TL"
        Me.UTOOLTIP.SetUltraToolTip(Me.F10, UltraToolTipInfo16)
        Me.F10.UseVisualStyleBackColor = True
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1013, 857)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(130, 25)
        Me.F11.TabIndex = 820
        Me.F11.Text = "F11: -->Referenz"
        UltraToolTipInfo17.ToolTipText = "Übernahme der angezeigten Position in ein Referenzprojekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo17)
        Me.F11.UseVisualStyleBackColor = True
        '
        'B_PV
        '
        Me.B_PV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_PV.Location = New System.Drawing.Point(91, 60)
        Me.B_PV.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PV.Name = "B_PV"
        Me.B_PV.Size = New System.Drawing.Size(40, 28)
        Me.B_PV.TabIndex = 273
        Me.B_PV.Text = "PV"
        UltraToolTipInfo18.ToolTipText = "Anzeige der Projektvariablen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PV, UltraToolTipInfo18)
        Me.B_PV.UseVisualStyleBackColor = True
        '
        'CB_MA
        '
        Me.CB_MA.iBSMerkmal01 = Nothing
        Me.CB_MA.iBSMerkmal02 = Nothing
        Me.CB_MA.Location = New System.Drawing.Point(4, 25)
        Me.CB_MA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MA.Name = "CB_MA"
        Me.CB_MA.Size = New System.Drawing.Size(160, 21)
        Me.CB_MA.TabIndex = 6
        Me.CB_MA.Text = "Material"
        UltraToolTipInfo19.ToolTipText = "Kopieren aus dem Materialstamm"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MA, UltraToolTipInfo19)
        Me.CB_MA.UseVisualStyleBackColor = True
        '
        'CB_GE
        '
        Me.CB_GE.iBSMerkmal01 = Nothing
        Me.CB_GE.iBSMerkmal02 = Nothing
        Me.CB_GE.Location = New System.Drawing.Point(4, 46)
        Me.CB_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_GE.Name = "CB_GE"
        Me.CB_GE.Size = New System.Drawing.Size(160, 21)
        Me.CB_GE.TabIndex = 5
        Me.CB_GE.Text = "Geräte"
        UltraToolTipInfo20.ToolTipText = "Kopieren aus dem Gerätestamm"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GE, UltraToolTipInfo20)
        Me.CB_GE.UseVisualStyleBackColor = True
        '
        'CB_TL
        '
        Me.CB_TL.iBSMerkmal01 = Nothing
        Me.CB_TL.iBSMerkmal02 = Nothing
        Me.CB_TL.Location = New System.Drawing.Point(4, 4)
        Me.CB_TL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_TL.Name = "CB_TL"
        Me.CB_TL.Size = New System.Drawing.Size(160, 21)
        Me.CB_TL.TabIndex = 4
        Me.CB_TL.Text = "Stammteilleistungen"
        UltraToolTipInfo21.ToolTipText = "Kopieren aus Stammteilleistungen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_TL, UltraToolTipInfo21)
        Me.CB_TL.UseVisualStyleBackColor = True
        '
        'CB_LO
        '
        Me.CB_LO.iBSMerkmal01 = Nothing
        Me.CB_LO.iBSMerkmal02 = Nothing
        Me.CB_LO.Location = New System.Drawing.Point(4, 67)
        Me.CB_LO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_LO.Name = "CB_LO"
        Me.CB_LO.Size = New System.Drawing.Size(160, 21)
        Me.CB_LO.TabIndex = 3
        Me.CB_LO.Text = "Lohnstamm"
        UltraToolTipInfo22.ToolTipText = "Kopieren aus dem Lohnstamm"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LO, UltraToolTipInfo22)
        Me.CB_LO.UseVisualStyleBackColor = True
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(4, 105)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(90, 25)
        Me.SUEIN.TabIndex = 275
        UltraToolTipInfo23.ToolTipText = "Suchen nach eingestellter Stammdatenart [keine Berücksichtigung von Groß- bzw. Kl" &
    "einschreibung]"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo23)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = CType(resources.GetObject("B_SUCH.Image"), System.Drawing.Image)
        Me.B_SUCH.Location = New System.Drawing.Point(94, 105)
        Me.B_SUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(40, 25)
        Me.B_SUCH.TabIndex = 276
        UltraToolTipInfo24.ToolTipText = "Suchen nach dem eingegebenen Suchbegriff [in allen Kategorien]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo24)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'B_UM
        '
        Me.B_UM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_UM.Image = CType(resources.GetObject("B_UM.Image"), System.Drawing.Image)
        Me.B_UM.Location = New System.Drawing.Point(91, 4)
        Me.B_UM.Margin = New System.Windows.Forms.Padding(4)
        Me.B_UM.Name = "B_UM"
        Me.B_UM.Size = New System.Drawing.Size(40, 28)
        Me.B_UM.TabIndex = 274
        UltraToolTipInfo25.ToolTipText = "Umschalten der Stammdatenanzeige [Baum<-->Liste]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_UM, UltraToolTipInfo25)
        Me.B_UM.UseVisualStyleBackColor = True
        '
        'B_EXPAND
        '
        Me.B_EXPAND.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXPAND.Image = CType(resources.GetObject("B_EXPAND.Image"), System.Drawing.Image)
        Me.B_EXPAND.Location = New System.Drawing.Point(91, 32)
        Me.B_EXPAND.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXPAND.Name = "B_EXPAND"
        Me.B_EXPAND.Size = New System.Drawing.Size(40, 28)
        Me.B_EXPAND.TabIndex = 854
        UltraToolTipInfo26.ToolTipText = "Auf- bzw. Zuklappen des aktuellen Stammdatenrasters"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXPAND, UltraToolTipInfo26)
        Me.B_EXPAND.UseVisualStyleBackColor = True
        '
        'B_ROT
        '
        Me.B_ROT.Image = CType(resources.GetObject("B_ROT.Image"), System.Drawing.Image)
        Me.B_ROT.Location = New System.Drawing.Point(367, 44)
        Me.B_ROT.Name = "B_ROT"
        Me.B_ROT.Size = New System.Drawing.Size(27, 25)
        Me.B_ROT.TabIndex = 883
        UltraToolTipInfo27.ToolTipText = "Rot=NEP Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ROT, UltraToolTipInfo27)
        Me.B_ROT.UseVisualStyleBackColor = True
        '
        'B_GRUEN
        '
        Me.B_GRUEN.Image = CType(resources.GetObject("B_GRUEN.Image"), System.Drawing.Image)
        Me.B_GRUEN.Location = New System.Drawing.Point(367, 45)
        Me.B_GRUEN.Name = "B_GRUEN"
        Me.B_GRUEN.Size = New System.Drawing.Size(27, 25)
        Me.B_GRUEN.TabIndex = 882
        UltraToolTipInfo28.ToolTipText = "Rot=NEP Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_GRUEN, UltraToolTipInfo28)
        Me.B_GRUEN.UseVisualStyleBackColor = True
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.iBSHilfe_Einsprung = Nothing
        Me.F1.iBSMerkmal01 = Nothing
        Me.F1.iBSMerkmal02 = Nothing
        Me.F1.Location = New System.Drawing.Point(163, 857)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(120, 25)
        Me.F1.TabIndex = 309
        Me.F1.Text = "F1: Wie Vor"
        UltraToolTipInfo29.ToolTipText = "Kopieren der Ansätze der letzten gespeicherten Position."
        UltraToolTipInfo29.ToolTipTitle = "Kopieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo29)
        '
        'EH_KALK
        '
        Me.EH_KALK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance55.TextHAlignAsString = "Right"
        Me.EH_KALK.Appearance = Appearance55
        Me.EH_KALK.AutoSize = False
        Me.EH_KALK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EH_KALK.Location = New System.Drawing.Point(733, 45)
        Me.EH_KALK.Name = "EH_KALK"
        Me.EH_KALK.ReadOnly = True
        Me.EH_KALK.Size = New System.Drawing.Size(100, 25)
        Me.EH_KALK.TabIndex = 885
        Me.EH_KALK.TabStop = False
        UltraToolTipInfo30.ToolTipText = "Stundenansatz h"
        Me.UTOOLTIP.SetUltraToolTip(Me.EH_KALK, UltraToolTipInfo30)
        Me.EH_KALK.WordWrap = False
        '
        'GH_KALK
        '
        Me.GH_KALK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance56.TextHAlignAsString = "Right"
        Me.GH_KALK.Appearance = Appearance56
        Me.GH_KALK.AutoSize = False
        Me.GH_KALK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GH_KALK.Location = New System.Drawing.Point(933, 45)
        Me.GH_KALK.Name = "GH_KALK"
        Me.GH_KALK.ReadOnly = True
        Me.GH_KALK.Size = New System.Drawing.Size(157, 25)
        Me.GH_KALK.TabIndex = 884
        Me.GH_KALK.TabStop = False
        UltraToolTipInfo31.ToolTipText = "Stundenansatz x LV-Menge"
        Me.UTOOLTIP.SetUltraToolTip(Me.GH_KALK, UltraToolTipInfo31)
        Me.GH_KALK.WordWrap = False
        '
        'GP_KALK
        '
        Me.GP_KALK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance57.TextHAlignAsString = "Right"
        Me.GP_KALK.Appearance = Appearance57
        Me.GP_KALK.AutoSize = False
        Me.GP_KALK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GP_KALK.Location = New System.Drawing.Point(1090, 45)
        Me.GP_KALK.Name = "GP_KALK"
        Me.GP_KALK.ReadOnly = True
        Me.GP_KALK.Size = New System.Drawing.Size(157, 25)
        Me.GP_KALK.TabIndex = 878
        Me.GP_KALK.TabStop = False
        UltraToolTipInfo32.ToolTipText = "GP = EP x LV-Menge in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.GP_KALK, UltraToolTipInfo32)
        Me.GP_KALK.WordWrap = False
        '
        'EP_KALK
        '
        Me.EP_KALK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance58.TextHAlignAsString = "Right"
        Me.EP_KALK.Appearance = Appearance58
        Me.EP_KALK.AutoSize = False
        Me.EP_KALK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_KALK.Location = New System.Drawing.Point(833, 45)
        Me.EP_KALK.Name = "EP_KALK"
        Me.EP_KALK.ReadOnly = True
        Me.EP_KALK.Size = New System.Drawing.Size(100, 25)
        Me.EP_KALK.TabIndex = 876
        Me.EP_KALK.TabStop = False
        UltraToolTipInfo33.ToolTipText = "EP in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.EP_KALK, UltraToolTipInfo33)
        Me.EP_KALK.WordWrap = False
        '
        'LV_MENGE
        '
        Me.LV_MENGE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance59.TextHAlignAsString = "Right"
        Me.LV_MENGE.Appearance = Appearance59
        Me.LV_MENGE.AutoSize = False
        Me.LV_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV_MENGE.Location = New System.Drawing.Point(572, 45)
        Me.LV_MENGE.Name = "LV_MENGE"
        Me.LV_MENGE.ReadOnly = True
        Me.LV_MENGE.Size = New System.Drawing.Size(100, 25)
        Me.LV_MENGE.TabIndex = 872
        Me.LV_MENGE.TabStop = False
        UltraToolTipInfo34.ToolTipText = "LV-Menge "
        Me.UTOOLTIP.SetUltraToolTip(Me.LV_MENGE, UltraToolTipInfo34)
        Me.LV_MENGE.WordWrap = False
        '
        'VA_MENGE
        '
        Me.VA_MENGE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance60.TextHAlignAsString = "Right"
        Me.VA_MENGE.Appearance = Appearance60
        Me.VA_MENGE.AutoSize = False
        Me.VA_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VA_MENGE.Location = New System.Drawing.Point(475, 45)
        Me.VA_MENGE.Name = "VA_MENGE"
        Me.VA_MENGE.Size = New System.Drawing.Size(10, 25)
        Me.VA_MENGE.TabIndex = 887
        UltraToolTipInfo35.ToolTipText = "VA-Menge "
        Me.UTOOLTIP.SetUltraToolTip(Me.VA_MENGE, UltraToolTipInfo35)
        Me.VA_MENGE.WordWrap = False
        '
        'H_KURZ
        '
        Me.H_KURZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_KURZ.AutoSize = False
        Me.H_KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_KURZ.iBSAutoSelect = False
        Me.H_KURZ.iBSFNr = 0
        Me.H_KURZ.iBSMerkmal01 = Nothing
        Me.H_KURZ.iBSMerkmal02 = Nothing
        Me.H_KURZ.iBSPruefStatus = Nothing
        Me.H_KURZ.iBSSMOD_ok = False
        Me.H_KURZ.Location = New System.Drawing.Point(409, 45)
        Me.H_KURZ.MaxLength = 510
        Me.H_KURZ.Name = "H_KURZ"
        Me.H_KURZ.ReadOnly = True
        Me.H_KURZ.Size = New System.Drawing.Size(50, 25)
        Me.H_KURZ.TabIndex = 886
        Me.H_KURZ.TabStop = False
        UltraToolTipInfo36.ToolTipText = "Kurztext der Position [Oranger Hintergrund=KZ für Ausschluß Mengen+Druck Kalkulat" &
    "ion]"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_KURZ, UltraToolTipInfo36)
        '
        'EP_ZIEL2
        '
        Appearance61.TextHAlignAsString = "Right"
        Me.EP_ZIEL2.Appearance = Appearance61
        Me.EP_ZIEL2.AutoSize = False
        Me.EP_ZIEL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_ZIEL2.Location = New System.Drawing.Point(862, 45)
        Me.EP_ZIEL2.Name = "EP_ZIEL2"
        Me.EP_ZIEL2.Size = New System.Drawing.Size(10, 25)
        Me.EP_ZIEL2.TabIndex = 889
        UltraToolTipInfo37.ToolTipText = "Ziel-EP [=Festpreis] eingeben und mit 'Enter' auslösen. Dieser Ziel-EP überschreib" &
    "t den kalkulierten EP!"
        Me.UTOOLTIP.SetUltraToolTip(Me.EP_ZIEL2, UltraToolTipInfo37)
        Me.EP_ZIEL2.WordWrap = False
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.BackColor = System.Drawing.SystemColors.Control
        Me.F2.Location = New System.Drawing.Point(283, 857)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(130, 25)
        Me.F2.TabIndex = 823
        Me.F2.Text = "F2: <--Referenz"
        UltraToolTipInfo38.ToolTipText = "Aus einem Referenzprojekt einen oder alle TL einer Position kopieren."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo38)
        Me.F2.UseVisualStyleBackColor = False
        '
        'B_EFB
        '
        Me.B_EFB.Image = CType(resources.GetObject("B_EFB.Image"), System.Drawing.Image)
        Me.B_EFB.Location = New System.Drawing.Point(367, 44)
        Me.B_EFB.Name = "B_EFB"
        Me.B_EFB.Size = New System.Drawing.Size(27, 25)
        Me.B_EFB.TabIndex = 892
        UltraToolTipInfo39.ToolTipText = "Blau=EFB Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EFB, UltraToolTipInfo39)
        Me.B_EFB.UseVisualStyleBackColor = True
        '
        'KURZ
        '
        Appearance62.BackColor = System.Drawing.Color.White
        Appearance62.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance62
        Me.KURZ.AutoSize = False
        Me.KURZ.BackColor = System.Drawing.Color.White
        Me.KURZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KURZ.iBSAutoSelect = False
        Me.KURZ.iBSFNr = 0
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(0, 0)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.Multiline = True
        Me.KURZ.Name = "KURZ"
        Me.KURZ.Size = New System.Drawing.Size(198, 163)
        Me.KURZ.TabIndex = 256
        Me.KURZ.TabStop = False
        UltraToolTipInfo40.ToolTipTextFormatted = "Eine Textänderung mit <span style=""font-weight:bold; text-decoration:underline;"">F8" &
    "</span> speichern!"
        Me.UTOOLTIP.SetUltraToolTip(Me.KURZ, UltraToolTipInfo40)
        '
        'EKSAM
        '
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EKSAM.DisplayLayout.Appearance = Appearance63
        Me.EKSAM.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EKSAM.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.EKSAM.DisplayLayout.GroupByBox.Appearance = Appearance64
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EKSAM.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance65
        Me.EKSAM.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance66.BackColor2 = System.Drawing.SystemColors.Control
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EKSAM.DisplayLayout.GroupByBox.PromptAppearance = Appearance66
        Me.EKSAM.DisplayLayout.MaxColScrollRegions = 1
        Me.EKSAM.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EKSAM.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Appearance68.BackColor = System.Drawing.SystemColors.Highlight
        Appearance68.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EKSAM.DisplayLayout.Override.ActiveRowAppearance = Appearance68
        Me.EKSAM.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EKSAM.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Me.EKSAM.DisplayLayout.Override.CardAreaAppearance = Appearance69
        Appearance70.BorderColor = System.Drawing.Color.Silver
        Appearance70.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EKSAM.DisplayLayout.Override.CellAppearance = Appearance70
        Me.EKSAM.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EKSAM.DisplayLayout.Override.CellPadding = 0
        Appearance71.BackColor = System.Drawing.SystemColors.Control
        Appearance71.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance71.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance71.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance71.BorderColor = System.Drawing.SystemColors.Window
        Me.EKSAM.DisplayLayout.Override.GroupByRowAppearance = Appearance71
        Appearance72.TextHAlignAsString = "Left"
        Me.EKSAM.DisplayLayout.Override.HeaderAppearance = Appearance72
        Me.EKSAM.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EKSAM.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.Color.Silver
        Me.EKSAM.DisplayLayout.Override.RowAppearance = Appearance73
        Me.EKSAM.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EKSAM.DisplayLayout.Override.TemplateAddRowAppearance = Appearance74
        Me.EKSAM.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EKSAM.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EKSAM.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EKSAM.iBSHilfe_Einsprung = Nothing
        Me.EKSAM.iBSMerkmal01 = Nothing
        Me.EKSAM.iBSMerkmal02 = Nothing
        Me.EKSAM.Location = New System.Drawing.Point(33, 30)
        Me.EKSAM.Margin = New System.Windows.Forms.Padding(4)
        Me.EKSAM.Name = "EKSAM"
        Me.EKSAM.Size = New System.Drawing.Size(202, 77)
        Me.EKSAM.TabIndex = 292
        UltraToolTipInfo41.ToolTipTextFormatted = "Sammeländerung aller EKT's einer Position."
        Me.UTOOLTIP.SetUltraToolTip(Me.EKSAM, UltraToolTipInfo41)
        '
        'DD_GW
        '
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GW.DisplayLayout.Appearance = Appearance75
        Me.DD_GW.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GW.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance76.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance76.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance76.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.GroupByBox.Appearance = Appearance76
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance77
        Me.DD_GW.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance78.BackColor2 = System.Drawing.SystemColors.Control
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.PromptAppearance = Appearance78
        Me.DD_GW.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GW.DisplayLayout.MaxRowScrollRegions = 1
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GW.DisplayLayout.Override.ActiveCellAppearance = Appearance79
        Appearance80.BackColor = System.Drawing.SystemColors.Highlight
        Appearance80.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GW.DisplayLayout.Override.ActiveRowAppearance = Appearance80
        Me.DD_GW.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GW.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.CardAreaAppearance = Appearance81
        Appearance82.BorderColor = System.Drawing.Color.Silver
        Appearance82.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GW.DisplayLayout.Override.CellAppearance = Appearance82
        Me.DD_GW.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GW.DisplayLayout.Override.CellPadding = 0
        Appearance83.BackColor = System.Drawing.SystemColors.Control
        Appearance83.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance83.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance83.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance83.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.GroupByRowAppearance = Appearance83
        Appearance84.TextHAlignAsString = "Left"
        Me.DD_GW.DisplayLayout.Override.HeaderAppearance = Appearance84
        Me.DD_GW.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GW.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.BorderColor = System.Drawing.Color.Silver
        Me.DD_GW.DisplayLayout.Override.RowAppearance = Appearance85
        Me.DD_GW.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance86.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GW.DisplayLayout.Override.TemplateAddRowAppearance = Appearance86
        Me.DD_GW.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GW.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GW.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GW.iBSMerkmal01 = Nothing
        Me.DD_GW.iBSMerkmal02 = Nothing
        Me.DD_GW.Location = New System.Drawing.Point(398, 45)
        Me.DD_GW.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GW.Name = "DD_GW"
        Me.DD_GW.Size = New System.Drawing.Size(10, 22)
        Me.DD_GW.TabIndex = 879
        UltraToolTipInfo42.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo10.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GW, UltraToolTipInfo42)
        Me.DD_GW.Visible = False
        '
        'B_ANZ_ED
        '
        Me.B_ANZ_ED.Image = My.Resources.Resources.edit_16
        Me.B_ANZ_ED.Location = New System.Drawing.Point(20, 379)
        Me.B_ANZ_ED.Name = "B_ANZ_ED"
        Me.B_ANZ_ED.Size = New System.Drawing.Size(27, 25)
        Me.B_ANZ_ED.TabIndex = 914
        UltraToolTipInfo43.ToolTipTextFormatted = "Übergabe der Stufensummen an den <span style=""text-decoration:underline;"">Editor<" &
    "/span> zur weiteren Bearbeitung."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ANZ_ED, UltraToolTipInfo43)
        Me.B_ANZ_ED.UseVisualStyleBackColor = True
        '
        'SUPOS
        '
        Me.SUPOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUPOS.AutoSize = False
        Me.SUPOS.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUPOS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUPOS.iBSMerkmal01 = Nothing
        Me.SUPOS.iBSMerkmal02 = Nothing
        Me.SUPOS.Location = New System.Drawing.Point(82, 857)
        Me.SUPOS.MaxLength = 9
        Me.SUPOS.Name = "SUPOS"
        Me.SUPOS.Size = New System.Drawing.Size(50, 25)
        Me.SUPOS.TabIndex = 824
        UltraToolTipInfo44.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.SUPOS, UltraToolTipInfo44)
        Me.SUPOS.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SUPOS)
        Me.Panel1.Controls.Add(Me.F2)
        Me.Panel1.Controls.Add(Me.F1)
        Me.Panel1.Controls.Add(Me.F12)
        Me.Panel1.Controls.Add(Me.F10)
        Me.Panel1.Controls.Add(Me.F11)
        Me.Panel1.Controls.Add(Me.F6)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Controls.Add(Me.SPLITTER_VLI)
        Me.Panel1.Location = New System.Drawing.Point(0, 64)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1269, 890)
        Me.Panel1.TabIndex = 296
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(12, 857)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 811
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.Color.Silver
        Me.F8.Location = New System.Drawing.Point(773, 857)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(120, 25)
        Me.F8.TabIndex = 810
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = False
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.BackColor = System.Drawing.SystemColors.Control
        Me.F7.Location = New System.Drawing.Point(653, 857)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 809
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = False
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.B_EFB)
        Me.GB_PROJEKT.Controls.Add(Me.DD_GW)
        Me.GB_PROJEKT.Controls.Add(Me.H_PA)
        Me.GB_PROJEKT.Controls.Add(Me.LB_EP_ZIEL2)
        Me.GB_PROJEKT.Controls.Add(Me.GP_ZIEL2)
        Me.GB_PROJEKT.Controls.Add(Me.EP_ZIEL2)
        Me.GB_PROJEKT.Controls.Add(Me.LB_VA)
        Me.GB_PROJEKT.Controls.Add(Me.VA_MENGE)
        Me.GB_PROJEKT.Controls.Add(Me.H_KURZ)
        Me.GB_PROJEKT.Controls.Add(Me.EH_KALK)
        Me.GB_PROJEKT.Controls.Add(Me.GH_KALK)
        Me.GB_PROJEKT.Controls.Add(Me.B_ROT)
        Me.GB_PROJEKT.Controls.Add(Me.B_GRUEN)
        Me.GB_PROJEKT.Controls.Add(Me.H_NEP)
        Me.GB_PROJEKT.Controls.Add(Me.GP_KALK)
        Me.GB_PROJEKT.Controls.Add(Me.DD_ME)
        Me.GB_PROJEKT.Controls.Add(Me.GESAMT_B)
        Me.GB_PROJEKT.Controls.Add(Me.EP_KALK)
        Me.GB_PROJEKT.Controls.Add(Me.GESAMT_H)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PO)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PZ)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PM)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
    End Sub

End Class
