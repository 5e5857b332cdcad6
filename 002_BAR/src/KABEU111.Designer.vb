Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Positionen werden eingelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in Stufe 1 der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in den Index der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in Position der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in Stufe 4 der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in Stufe 2 der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in Stufe 3 der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einlesen in Stufe 5 der Ordnungszahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo71 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo72 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo73 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo74 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo75 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo76 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.tipFTaste.SetToolTip(Me.IBSLabel9, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(16, 532)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel24.TabIndex = 822
        Me.IBSLabel24.Text = "Muster"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel24, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(16, 556)
        Me.IBSLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel25.TabIndex = 865
        Me.IBSLabel25.Text = "Von/Bis"
        Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel25, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(16, 393)
        Me.IBSLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel26.TabIndex = 876
        Me.IBSLabel26.Text = "Stelle 16"
        Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel26, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(16, 416)
        Me.IBSLabel27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel27.TabIndex = 877
        Me.IBSLabel27.Text = "Stelle 17"
        Me.IBSLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel27, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel28.iBSMerkmal01 = Nothing
        Me.IBSLabel28.iBSMerkmal02 = Nothing
        Me.IBSLabel28.Location = New System.Drawing.Point(16, 439)
        Me.IBSLabel28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel28.Name = "IBSLabel28"
        Me.IBSLabel28.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel28.TabIndex = 878
        Me.IBSLabel28.Text = "Stelle 18"
        Me.IBSLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel28, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel41.iBSMerkmal01 = Nothing
        Me.IBSLabel41.iBSMerkmal02 = Nothing
        Me.IBSLabel41.Location = New System.Drawing.Point(16, 485)
        Me.IBSLabel41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel41.Name = "IBSLabel41"
        Me.IBSLabel41.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel41.TabIndex = 904
        Me.IBSLabel41.Text = "Stelle 20"
        Me.IBSLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel41, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.IBSLabel42.iBSMerkmal01 = Nothing
        Me.IBSLabel42.iBSMerkmal02 = Nothing
        Me.IBSLabel42.Location = New System.Drawing.Point(16, 462)
        Me.IBSLabel42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel42.Name = "IBSLabel42"
        Me.IBSLabel42.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel42.TabIndex = 905
        Me.IBSLabel42.Text = "Stelle 19"
        Me.IBSLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel42, "Diese Stelle der angezeigten OZ wird übertragen in...")
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1078, 888)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(265, 25)
        Me.F8.TabIndex = 820
        Me.F8.Text = "F8:  Import"
        UltraToolTipInfo1.ToolTipText = "Die Positionen werden eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        Me.CB_02N.iBSMerkmal01 = Nothing
        Me.CB_02N.iBSMerkmal02 = Nothing
        Me.CB_02N.Location = New System.Drawing.Point(319, 71)
        Me.CB_02N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_02N.Name = "CB_02N"
        Me.CB_02N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_02N.Size = New System.Drawing.Size(21, 23)
        Me.CB_02N.TabIndex = 411
        UltraToolTipInfo33.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_02N, UltraToolTipInfo33)
        Me.CB_02N.UseVisualStyleBackColor = True
        Me.CB_02I.iBSMerkmal01 = Nothing
        Me.CB_02I.iBSMerkmal02 = Nothing
        Me.CB_02I.Location = New System.Drawing.Point(245, 71)
        Me.CB_02I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_02I.Name = "CB_02I"
        Me.CB_02I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_02I.Size = New System.Drawing.Size(21, 23)
        Me.CB_02I.TabIndex = 410
        UltraToolTipInfo34.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_02I, UltraToolTipInfo34)
        Me.CB_02I.UseVisualStyleBackColor = True
        Me.CB_02P.iBSMerkmal01 = Nothing
        Me.CB_02P.iBSMerkmal02 = Nothing
        Me.CB_02P.Location = New System.Drawing.Point(221, 71)
        Me.CB_02P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_02P.Name = "CB_02P"
        Me.CB_02P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_02P.Size = New System.Drawing.Size(21, 23)
        Me.CB_02P.TabIndex = 409
        UltraToolTipInfo35.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_02P, UltraToolTipInfo35)
        Me.CB_02P.UseVisualStyleBackColor = True
        Me.CB_021.iBSMerkmal01 = Nothing
        Me.CB_021.iBSMerkmal02 = Nothing
        Me.CB_021.Location = New System.Drawing.Point(197, 71)
        Me.CB_021.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_021.Name = "CB_021"
        Me.CB_021.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_021.Size = New System.Drawing.Size(21, 23)
        Me.CB_021.TabIndex = 408
        UltraToolTipInfo36.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_021, UltraToolTipInfo36)
        Me.CB_021.UseVisualStyleBackColor = True
        Me.CB_022.iBSMerkmal01 = Nothing
        Me.CB_022.iBSMerkmal02 = Nothing
        Me.CB_022.Location = New System.Drawing.Point(173, 71)
        Me.CB_022.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_022.Name = "CB_022"
        Me.CB_022.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_022.Size = New System.Drawing.Size(21, 23)
        Me.CB_022.TabIndex = 407
        UltraToolTipInfo37.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_022, UltraToolTipInfo37)
        Me.CB_022.UseVisualStyleBackColor = True
        Me.CB_023.iBSMerkmal01 = Nothing
        Me.CB_023.iBSMerkmal02 = Nothing
        Me.CB_023.Location = New System.Drawing.Point(149, 71)
        Me.CB_023.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_023.Name = "CB_023"
        Me.CB_023.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_023.Size = New System.Drawing.Size(21, 23)
        Me.CB_023.TabIndex = 406
        UltraToolTipInfo38.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_023, UltraToolTipInfo38)
        Me.CB_023.UseVisualStyleBackColor = True
        Me.CB_024.iBSMerkmal01 = Nothing
        Me.CB_024.iBSMerkmal02 = Nothing
        Me.CB_024.Location = New System.Drawing.Point(125, 71)
        Me.CB_024.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_024.Name = "CB_024"
        Me.CB_024.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_024.Size = New System.Drawing.Size(21, 23)
        Me.CB_024.TabIndex = 405
        UltraToolTipInfo39.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_024, UltraToolTipInfo39)
        Me.CB_024.UseVisualStyleBackColor = True
        Me.CB_025.iBSMerkmal01 = Nothing
        Me.CB_025.iBSMerkmal02 = Nothing
        Me.CB_025.Location = New System.Drawing.Point(101, 71)
        Me.CB_025.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_025.Name = "CB_025"
        Me.CB_025.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_025.Size = New System.Drawing.Size(21, 23)
        Me.CB_025.TabIndex = 404
        UltraToolTipInfo40.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_025, UltraToolTipInfo40)
        Me.CB_025.UseVisualStyleBackColor = True
        Me.CB_01N.iBSMerkmal01 = Nothing
        Me.CB_01N.iBSMerkmal02 = Nothing
        Me.CB_01N.Location = New System.Drawing.Point(319, 48)
        Me.CB_01N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_01N.Name = "CB_01N"
        Me.CB_01N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_01N.Size = New System.Drawing.Size(21, 23)
        Me.CB_01N.TabIndex = 7
        UltraToolTipInfo41.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_01N, UltraToolTipInfo41)
        Me.CB_01N.UseVisualStyleBackColor = True
        Me.CB_01I.iBSMerkmal01 = Nothing
        Me.CB_01I.iBSMerkmal02 = Nothing
        Me.CB_01I.Location = New System.Drawing.Point(245, 48)
        Me.CB_01I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_01I.Name = "CB_01I"
        Me.CB_01I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_01I.Size = New System.Drawing.Size(21, 23)
        Me.CB_01I.TabIndex = 6
        UltraToolTipInfo42.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_01I, UltraToolTipInfo42)
        Me.CB_01I.UseVisualStyleBackColor = True
        Me.CB_01P.iBSMerkmal01 = Nothing
        Me.CB_01P.iBSMerkmal02 = Nothing
        Me.CB_01P.Location = New System.Drawing.Point(221, 48)
        Me.CB_01P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_01P.Name = "CB_01P"
        Me.CB_01P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_01P.Size = New System.Drawing.Size(21, 23)
        Me.CB_01P.TabIndex = 5
        UltraToolTipInfo43.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_01P, UltraToolTipInfo43)
        Me.CB_01P.UseVisualStyleBackColor = True
        Me.CB_011.iBSMerkmal01 = Nothing
        Me.CB_011.iBSMerkmal02 = Nothing
        Me.CB_011.Location = New System.Drawing.Point(197, 48)
        Me.CB_011.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_011.Name = "CB_011"
        Me.CB_011.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_011.Size = New System.Drawing.Size(21, 23)
        Me.CB_011.TabIndex = 4
        UltraToolTipInfo44.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_011, UltraToolTipInfo44)
        Me.CB_011.UseVisualStyleBackColor = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(199, 20)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel8.TabIndex = 383
        Me.IBSLabel8.Text = "1"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo45.ToolTipText = "Einlesen in Stufe 1 der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel8, UltraToolTipInfo45)
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(283, 20)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(87, 28)
        Me.IBSLabel7.TabIndex = 382
        Me.IBSLabel7.Text = "Überlesen"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo46.ToolTipText = "Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel7, UltraToolTipInfo46)
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(245, 20)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel2.TabIndex = 381
        Me.IBSLabel2.Text = "I"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo47.ToolTipText = "Einlesen in den Index der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel2, UltraToolTipInfo47)
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(223, 20)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel1.TabIndex = 380
        Me.IBSLabel1.Text = "P"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo48.ToolTipText = "Einlesen in Position der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel1, UltraToolTipInfo48)
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(127, 20)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel6.TabIndex = 379
        Me.IBSLabel6.Text = "4"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo49.ToolTipText = "Einlesen in Stufe 4 der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel6, UltraToolTipInfo49)
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(175, 20)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel5.TabIndex = 378
        Me.IBSLabel5.Text = "2"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo50.ToolTipText = "Einlesen in Stufe 2 der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel5, UltraToolTipInfo50)
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(152, 20)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel4.TabIndex = 377
        Me.IBSLabel4.Text = "3"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo51.ToolTipText = "Einlesen in Stufe 3 der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel4, UltraToolTipInfo51)
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(103, 20)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel3.TabIndex = 376
        Me.IBSLabel3.Text = "5"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo52.ToolTipText = "Einlesen in Stufe 5 der Ordnungszahl"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel3, UltraToolTipInfo52)
        Me.CB_012.iBSMerkmal01 = Nothing
        Me.CB_012.iBSMerkmal02 = Nothing
        Me.CB_012.Location = New System.Drawing.Point(173, 48)
        Me.CB_012.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_012.Name = "CB_012"
        Me.CB_012.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_012.Size = New System.Drawing.Size(21, 23)
        Me.CB_012.TabIndex = 3
        UltraToolTipInfo53.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_012, UltraToolTipInfo53)
        Me.CB_012.UseVisualStyleBackColor = True
        Me.CB_013.iBSMerkmal01 = Nothing
        Me.CB_013.iBSMerkmal02 = Nothing
        Me.CB_013.Location = New System.Drawing.Point(149, 48)
        Me.CB_013.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_013.Name = "CB_013"
        Me.CB_013.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_013.Size = New System.Drawing.Size(21, 23)
        Me.CB_013.TabIndex = 2
        UltraToolTipInfo54.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_013, UltraToolTipInfo54)
        Me.CB_013.UseVisualStyleBackColor = True
        Me.CB_014.iBSMerkmal01 = Nothing
        Me.CB_014.iBSMerkmal02 = Nothing
        Me.CB_014.Location = New System.Drawing.Point(125, 48)
        Me.CB_014.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_014.Name = "CB_014"
        Me.CB_014.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_014.Size = New System.Drawing.Size(21, 23)
        Me.CB_014.TabIndex = 1
        UltraToolTipInfo55.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_014, UltraToolTipInfo55)
        Me.CB_014.UseVisualStyleBackColor = True
        Me.CB_015.iBSMerkmal01 = Nothing
        Me.CB_015.iBSMerkmal02 = Nothing
        Me.CB_015.Location = New System.Drawing.Point(101, 48)
        Me.CB_015.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_015.Name = "CB_015"
        Me.CB_015.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_015.Size = New System.Drawing.Size(21, 23)
        Me.CB_015.TabIndex = 0
        UltraToolTipInfo56.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_015, UltraToolTipInfo56)
        Me.CB_015.UseVisualStyleBackColor = True
        Me.CB_03N.iBSMerkmal01 = Nothing
        Me.CB_03N.iBSMerkmal02 = Nothing
        Me.CB_03N.Location = New System.Drawing.Point(319, 94)
        Me.CB_03N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_03N.Name = "CB_03N"
        Me.CB_03N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_03N.Size = New System.Drawing.Size(21, 23)
        Me.CB_03N.TabIndex = 419
        UltraToolTipInfo57.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_03N, UltraToolTipInfo57)
        Me.CB_03N.UseVisualStyleBackColor = True
        Me.CB_03I.iBSMerkmal01 = Nothing
        Me.CB_03I.iBSMerkmal02 = Nothing
        Me.CB_03I.Location = New System.Drawing.Point(245, 94)
        Me.CB_03I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_03I.Name = "CB_03I"
        Me.CB_03I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_03I.Size = New System.Drawing.Size(21, 23)
        Me.CB_03I.TabIndex = 418
        UltraToolTipInfo58.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_03I, UltraToolTipInfo58)
        Me.CB_03I.UseVisualStyleBackColor = True
        Me.CB_03P.iBSMerkmal01 = Nothing
        Me.CB_03P.iBSMerkmal02 = Nothing
        Me.CB_03P.Location = New System.Drawing.Point(221, 94)
        Me.CB_03P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_03P.Name = "CB_03P"
        Me.CB_03P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_03P.Size = New System.Drawing.Size(21, 23)
        Me.CB_03P.TabIndex = 417
        UltraToolTipInfo59.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_03P, UltraToolTipInfo59)
        Me.CB_03P.UseVisualStyleBackColor = True
        Me.CB_031.iBSMerkmal01 = Nothing
        Me.CB_031.iBSMerkmal02 = Nothing
        Me.CB_031.Location = New System.Drawing.Point(197, 94)
        Me.CB_031.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_031.Name = "CB_031"
        Me.CB_031.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_031.Size = New System.Drawing.Size(21, 23)
        Me.CB_031.TabIndex = 416
        UltraToolTipInfo60.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_031, UltraToolTipInfo60)
        Me.CB_031.UseVisualStyleBackColor = True
        Me.CB_032.iBSMerkmal01 = Nothing
        Me.CB_032.iBSMerkmal02 = Nothing
        Me.CB_032.Location = New System.Drawing.Point(173, 94)
        Me.CB_032.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_032.Name = "CB_032"
        Me.CB_032.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_032.Size = New System.Drawing.Size(21, 23)
        Me.CB_032.TabIndex = 415
        UltraToolTipInfo61.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_032, UltraToolTipInfo61)
        Me.CB_032.UseVisualStyleBackColor = True
        Me.CB_033.iBSMerkmal01 = Nothing
        Me.CB_033.iBSMerkmal02 = Nothing
        Me.CB_033.Location = New System.Drawing.Point(149, 94)
        Me.CB_033.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_033.Name = "CB_033"
        Me.CB_033.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_033.Size = New System.Drawing.Size(21, 23)
        Me.CB_033.TabIndex = 414
        UltraToolTipInfo62.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_033, UltraToolTipInfo62)
        Me.CB_033.UseVisualStyleBackColor = True
        Me.CB_034.iBSMerkmal01 = Nothing
        Me.CB_034.iBSMerkmal02 = Nothing
        Me.CB_034.Location = New System.Drawing.Point(125, 94)
        Me.CB_034.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_034.Name = "CB_034"
        Me.CB_034.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_034.Size = New System.Drawing.Size(21, 23)
        Me.CB_034.TabIndex = 413
        UltraToolTipInfo63.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_034, UltraToolTipInfo63)
        Me.CB_034.UseVisualStyleBackColor = True
        Me.CB_035.iBSMerkmal01 = Nothing
        Me.CB_035.iBSMerkmal02 = Nothing
        Me.CB_035.Location = New System.Drawing.Point(101, 94)
        Me.CB_035.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_035.Name = "CB_035"
        Me.CB_035.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_035.Size = New System.Drawing.Size(21, 23)
        Me.CB_035.TabIndex = 412
        UltraToolTipInfo64.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_035, UltraToolTipInfo64)
        Me.CB_035.UseVisualStyleBackColor = True
        Me.CB_04N.iBSMerkmal01 = Nothing
        Me.CB_04N.iBSMerkmal02 = Nothing
        Me.CB_04N.Location = New System.Drawing.Point(319, 117)
        Me.CB_04N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_04N.Name = "CB_04N"
        Me.CB_04N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_04N.Size = New System.Drawing.Size(21, 23)
        Me.CB_04N.TabIndex = 427
        UltraToolTipInfo65.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_04N, UltraToolTipInfo65)
        Me.CB_04N.UseVisualStyleBackColor = True
        Me.CB_04I.iBSMerkmal01 = Nothing
        Me.CB_04I.iBSMerkmal02 = Nothing
        Me.CB_04I.Location = New System.Drawing.Point(245, 117)
        Me.CB_04I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_04I.Name = "CB_04I"
        Me.CB_04I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_04I.Size = New System.Drawing.Size(21, 23)
        Me.CB_04I.TabIndex = 426
        UltraToolTipInfo66.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_04I, UltraToolTipInfo66)
        Me.CB_04I.UseVisualStyleBackColor = True
        Me.CB_04P.iBSMerkmal01 = Nothing
        Me.CB_04P.iBSMerkmal02 = Nothing
        Me.CB_04P.Location = New System.Drawing.Point(221, 117)
        Me.CB_04P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_04P.Name = "CB_04P"
        Me.CB_04P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_04P.Size = New System.Drawing.Size(21, 23)
        Me.CB_04P.TabIndex = 425
        UltraToolTipInfo67.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_04P, UltraToolTipInfo67)
        Me.CB_04P.UseVisualStyleBackColor = True
        Me.CB_041.iBSMerkmal01 = Nothing
        Me.CB_041.iBSMerkmal02 = Nothing
        Me.CB_041.Location = New System.Drawing.Point(197, 117)
        Me.CB_041.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_041.Name = "CB_041"
        Me.CB_041.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_041.Size = New System.Drawing.Size(21, 23)
        Me.CB_041.TabIndex = 424
        UltraToolTipInfo68.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_041, UltraToolTipInfo68)
        Me.CB_041.UseVisualStyleBackColor = True
        Me.CB_042.iBSMerkmal01 = Nothing
        Me.CB_042.iBSMerkmal02 = Nothing
        Me.CB_042.Location = New System.Drawing.Point(173, 117)
        Me.CB_042.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_042.Name = "CB_042"
        Me.CB_042.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_042.Size = New System.Drawing.Size(21, 23)
        Me.CB_042.TabIndex = 423
        UltraToolTipInfo69.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_042, UltraToolTipInfo69)
        Me.CB_042.UseVisualStyleBackColor = True
        Me.CB_043.iBSMerkmal01 = Nothing
        Me.CB_043.iBSMerkmal02 = Nothing
        Me.CB_043.Location = New System.Drawing.Point(149, 117)
        Me.CB_043.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_043.Name = "CB_043"
        Me.CB_043.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_043.Size = New System.Drawing.Size(21, 23)
        Me.CB_043.TabIndex = 422
        UltraToolTipInfo70.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_043, UltraToolTipInfo70)
        Me.CB_043.UseVisualStyleBackColor = True
        Me.CB_044.iBSMerkmal01 = Nothing
        Me.CB_044.iBSMerkmal02 = Nothing
        Me.CB_044.Location = New System.Drawing.Point(125, 117)
        Me.CB_044.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_044.Name = "CB_044"
        Me.CB_044.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_044.Size = New System.Drawing.Size(21, 23)
        Me.CB_044.TabIndex = 421
        UltraToolTipInfo71.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_044, UltraToolTipInfo71)
        Me.CB_044.UseVisualStyleBackColor = True
        Me.CB_045.iBSMerkmal01 = Nothing
        Me.CB_045.iBSMerkmal02 = Nothing
        Me.CB_045.Location = New System.Drawing.Point(101, 117)
        Me.CB_045.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_045.Name = "CB_045"
        Me.CB_045.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_045.Size = New System.Drawing.Size(21, 23)
        Me.CB_045.TabIndex = 420
        UltraToolTipInfo72.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_045, UltraToolTipInfo72)
        Me.CB_045.UseVisualStyleBackColor = True
        Me.CB_05N.iBSMerkmal01 = Nothing
        Me.CB_05N.iBSMerkmal02 = Nothing
        Me.CB_05N.Location = New System.Drawing.Point(319, 140)
        Me.CB_05N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_05N.Name = "CB_05N"
        Me.CB_05N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_05N.Size = New System.Drawing.Size(21, 23)
        Me.CB_05N.TabIndex = 435
        UltraToolTipInfo73.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_05N, UltraToolTipInfo73)
        Me.CB_05N.UseVisualStyleBackColor = True
        Me.CB_05I.iBSMerkmal01 = Nothing
        Me.CB_05I.iBSMerkmal02 = Nothing
        Me.CB_05I.Location = New System.Drawing.Point(245, 140)
        Me.CB_05I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_05I.Name = "CB_05I"
        Me.CB_05I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_05I.Size = New System.Drawing.Size(21, 23)
        Me.CB_05I.TabIndex = 434
        UltraToolTipInfo74.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_05I, UltraToolTipInfo74)
        Me.CB_05I.UseVisualStyleBackColor = True
        Me.CB_05P.iBSMerkmal01 = Nothing
        Me.CB_05P.iBSMerkmal02 = Nothing
        Me.CB_05P.Location = New System.Drawing.Point(221, 140)
        Me.CB_05P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_05P.Name = "CB_05P"
        Me.CB_05P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_05P.Size = New System.Drawing.Size(21, 23)
        Me.CB_05P.TabIndex = 433
        UltraToolTipInfo75.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_05P, UltraToolTipInfo75)
        Me.CB_05P.UseVisualStyleBackColor = True
        Me.CB_051.iBSMerkmal01 = Nothing
        Me.CB_051.iBSMerkmal02 = Nothing
        Me.CB_051.Location = New System.Drawing.Point(197, 140)
        Me.CB_051.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_051.Name = "CB_051"
        Me.CB_051.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_051.Size = New System.Drawing.Size(21, 23)
        Me.CB_051.TabIndex = 432
        UltraToolTipInfo76.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_051, UltraToolTipInfo76)
    End Sub

End Class
