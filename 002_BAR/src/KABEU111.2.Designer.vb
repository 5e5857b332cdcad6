Partial Class KABEU111
  Inherits CYLARIA.ENTW.iBS.iBSForm
  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart3()

    Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Klicken Sie in der Spalte OZ eine Ordnungszahl an", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Me.CB_051.UseVisualStyleBackColor = True
    '
    'CB_052
    '
    Me.CB_052.iBSMerkmal01 = Nothing
    Me.CB_052.iBSMerkmal02 = Nothing
    Me.CB_052.Location = New System.Drawing.Point(173, 140)
    Me.CB_052.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_052.Name = "CB_052"
    Me.CB_052.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_052.Size = New System.Drawing.Size(21, 23)
    Me.CB_052.TabIndex = 431
    UltraToolTipInfo10.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_052, UltraToolTipInfo10)
    Me.CB_052.UseVisualStyleBackColor = True
    '
    'CB_053
    '
    Me.CB_053.iBSMerkmal01 = Nothing
    Me.CB_053.iBSMerkmal02 = Nothing
    Me.CB_053.Location = New System.Drawing.Point(149, 140)
    Me.CB_053.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_053.Name = "CB_053"
    Me.CB_053.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_053.Size = New System.Drawing.Size(21, 23)
    Me.CB_053.TabIndex = 430
    UltraToolTipInfo11.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_053, UltraToolTipInfo11)
    Me.CB_053.UseVisualStyleBackColor = True
    '
    'CB_054
    '
    Me.CB_054.iBSMerkmal01 = Nothing
    Me.CB_054.iBSMerkmal02 = Nothing
    Me.CB_054.Location = New System.Drawing.Point(125, 140)
    Me.CB_054.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_054.Name = "CB_054"
    Me.CB_054.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_054.Size = New System.Drawing.Size(21, 23)
    Me.CB_054.TabIndex = 429
    UltraToolTipInfo12.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_054, UltraToolTipInfo12)
    Me.CB_054.UseVisualStyleBackColor = True
    '
    'CB_055
    '
    Me.CB_055.iBSMerkmal01 = Nothing
    Me.CB_055.iBSMerkmal02 = Nothing
    Me.CB_055.Location = New System.Drawing.Point(101, 140)
    Me.CB_055.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_055.Name = "CB_055"
    Me.CB_055.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_055.Size = New System.Drawing.Size(21, 23)
    Me.CB_055.TabIndex = 428
    UltraToolTipInfo13.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_055, UltraToolTipInfo13)
    Me.CB_055.UseVisualStyleBackColor = True
    '
    'CB_06N
    '
    Me.CB_06N.iBSMerkmal01 = Nothing
    Me.CB_06N.iBSMerkmal02 = Nothing
    Me.CB_06N.Location = New System.Drawing.Point(319, 163)
    Me.CB_06N.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_06N.Name = "CB_06N"
    Me.CB_06N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_06N.Size = New System.Drawing.Size(21, 23)
    Me.CB_06N.TabIndex = 443
    UltraToolTipInfo14.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_06N, UltraToolTipInfo14)
    Me.CB_06N.UseVisualStyleBackColor = True
    '
    'CB_06I
    '
    Me.CB_06I.iBSMerkmal01 = Nothing
    Me.CB_06I.iBSMerkmal02 = Nothing
    Me.CB_06I.Location = New System.Drawing.Point(245, 163)
    Me.CB_06I.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_06I.Name = "CB_06I"
    Me.CB_06I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_06I.Size = New System.Drawing.Size(21, 23)
    Me.CB_06I.TabIndex = 442
    UltraToolTipInfo15.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_06I, UltraToolTipInfo15)
    Me.CB_06I.UseVisualStyleBackColor = True
    '
    'CB_06P
    '
    Me.CB_06P.iBSMerkmal01 = Nothing
    Me.CB_06P.iBSMerkmal02 = Nothing
    Me.CB_06P.Location = New System.Drawing.Point(221, 163)
    Me.CB_06P.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_06P.Name = "CB_06P"
    Me.CB_06P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_06P.Size = New System.Drawing.Size(21, 23)
    Me.CB_06P.TabIndex = 441
    UltraToolTipInfo16.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_06P, UltraToolTipInfo16)
    Me.CB_06P.UseVisualStyleBackColor = True
    '
    'CB_061
    '
    Me.CB_061.iBSMerkmal01 = Nothing
    Me.CB_061.iBSMerkmal02 = Nothing
    Me.CB_061.Location = New System.Drawing.Point(197, 163)
    Me.CB_061.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_061.Name = "CB_061"
    Me.CB_061.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_061.Size = New System.Drawing.Size(21, 23)
    Me.CB_061.TabIndex = 440
    UltraToolTipInfo17.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_061, UltraToolTipInfo17)
    Me.CB_061.UseVisualStyleBackColor = True
    '
    'CB_062
    '
    Me.CB_062.iBSMerkmal01 = Nothing
    Me.CB_062.iBSMerkmal02 = Nothing
    Me.CB_062.Location = New System.Drawing.Point(173, 163)
    Me.CB_062.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_062.Name = "CB_062"
    Me.CB_062.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_062.Size = New System.Drawing.Size(21, 23)
    Me.CB_062.TabIndex = 439
    UltraToolTipInfo18.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_062, UltraToolTipInfo18)
    Me.CB_062.UseVisualStyleBackColor = True
    '
    'CB_063
    '
    Me.CB_063.iBSMerkmal01 = Nothing
    Me.CB_063.iBSMerkmal02 = Nothing
    Me.CB_063.Location = New System.Drawing.Point(149, 163)
    Me.CB_063.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_063.Name = "CB_063"
    Me.CB_063.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_063.Size = New System.Drawing.Size(21, 23)
    Me.CB_063.TabIndex = 438
    UltraToolTipInfo19.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_063, UltraToolTipInfo19)
    Me.CB_063.UseVisualStyleBackColor = True
    '
    'CB_064
    '
    Me.CB_064.iBSMerkmal01 = Nothing
    Me.CB_064.iBSMerkmal02 = Nothing
    Me.CB_064.Location = New System.Drawing.Point(125, 163)
    Me.CB_064.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_064.Name = "CB_064"
    Me.CB_064.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_064.Size = New System.Drawing.Size(21, 23)
    Me.CB_064.TabIndex = 437
    UltraToolTipInfo20.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_064, UltraToolTipInfo20)
    Me.CB_064.UseVisualStyleBackColor = True
    '
    'CB_065
    '
    Me.CB_065.iBSMerkmal01 = Nothing
    Me.CB_065.iBSMerkmal02 = Nothing
    Me.CB_065.Location = New System.Drawing.Point(101, 163)
    Me.CB_065.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_065.Name = "CB_065"
    Me.CB_065.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_065.Size = New System.Drawing.Size(21, 23)
    Me.CB_065.TabIndex = 436
    UltraToolTipInfo21.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_065, UltraToolTipInfo21)
    Me.CB_065.UseVisualStyleBackColor = True
    '
    'CB_07I
    '
    Me.CB_07I.iBSMerkmal01 = Nothing
    Me.CB_07I.iBSMerkmal02 = Nothing
    Me.CB_07I.Location = New System.Drawing.Point(245, 186)
    Me.CB_07I.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_07I.Name = "CB_07I"
    Me.CB_07I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_07I.Size = New System.Drawing.Size(21, 23)
    Me.CB_07I.TabIndex = 450
    UltraToolTipInfo22.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_07I, UltraToolTipInfo22)
    Me.CB_07I.UseVisualStyleBackColor = True
    '
    'CB_07P
    '
    Me.CB_07P.iBSMerkmal01 = Nothing
    Me.CB_07P.iBSMerkmal02 = Nothing
    Me.CB_07P.Location = New System.Drawing.Point(221, 186)
    Me.CB_07P.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_07P.Name = "CB_07P"
    Me.CB_07P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_07P.Size = New System.Drawing.Size(21, 23)
    Me.CB_07P.TabIndex = 449
    UltraToolTipInfo23.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_07P, UltraToolTipInfo23)
    Me.CB_07P.UseVisualStyleBackColor = True
    '
    'CB_071
    '
    Me.CB_071.iBSMerkmal01 = Nothing
    Me.CB_071.iBSMerkmal02 = Nothing
    Me.CB_071.Location = New System.Drawing.Point(197, 186)
    Me.CB_071.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_071.Name = "CB_071"
    Me.CB_071.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_071.Size = New System.Drawing.Size(21, 23)
    Me.CB_071.TabIndex = 448
    UltraToolTipInfo24.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_071, UltraToolTipInfo24)
    Me.CB_071.UseVisualStyleBackColor = True
    '
    'CB_072
    '
    Me.CB_072.iBSMerkmal01 = Nothing
    Me.CB_072.iBSMerkmal02 = Nothing
    Me.CB_072.Location = New System.Drawing.Point(173, 186)
    Me.CB_072.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_072.Name = "CB_072"
    Me.CB_072.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_072.Size = New System.Drawing.Size(21, 23)
    Me.CB_072.TabIndex = 447
    UltraToolTipInfo25.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_072, UltraToolTipInfo25)
    Me.CB_072.UseVisualStyleBackColor = True
    '
    'CB_073
    '
    Me.CB_073.iBSMerkmal01 = Nothing
    Me.CB_073.iBSMerkmal02 = Nothing
    Me.CB_073.Location = New System.Drawing.Point(149, 186)
    Me.CB_073.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_073.Name = "CB_073"
    Me.CB_073.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_073.Size = New System.Drawing.Size(21, 23)
    Me.CB_073.TabIndex = 446
    UltraToolTipInfo26.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_073, UltraToolTipInfo26)
    Me.CB_073.UseVisualStyleBackColor = True
    '
    'CB_074
    '
    Me.CB_074.iBSMerkmal01 = Nothing
    Me.CB_074.iBSMerkmal02 = Nothing
    Me.CB_074.Location = New System.Drawing.Point(125, 186)
    Me.CB_074.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_074.Name = "CB_074"
    Me.CB_074.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_074.Size = New System.Drawing.Size(21, 23)
    Me.CB_074.TabIndex = 445
    UltraToolTipInfo27.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_074, UltraToolTipInfo27)
    Me.CB_074.UseVisualStyleBackColor = True
    '
    'CB_075
    '
    Me.CB_075.iBSMerkmal01 = Nothing
    Me.CB_075.iBSMerkmal02 = Nothing
    Me.CB_075.Location = New System.Drawing.Point(101, 186)
    Me.CB_075.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_075.Name = "CB_075"
    Me.CB_075.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_075.Size = New System.Drawing.Size(21, 23)
    Me.CB_075.TabIndex = 444
    UltraToolTipInfo28.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_075, UltraToolTipInfo28)
    Me.CB_075.UseVisualStyleBackColor = True
    '
    'CB_07N
    '
    Me.CB_07N.iBSMerkmal01 = Nothing
    Me.CB_07N.iBSMerkmal02 = Nothing
    Me.CB_07N.Location = New System.Drawing.Point(319, 186)
    Me.CB_07N.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_07N.Name = "CB_07N"
    Me.CB_07N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_07N.Size = New System.Drawing.Size(21, 23)
    Me.CB_07N.TabIndex = 451
    UltraToolTipInfo29.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_07N, UltraToolTipInfo29)
    Me.CB_07N.UseVisualStyleBackColor = True
    '
    'CB_08N
    '
    Me.CB_08N.iBSMerkmal01 = Nothing
    Me.CB_08N.iBSMerkmal02 = Nothing
    Me.CB_08N.Location = New System.Drawing.Point(319, 209)
    Me.CB_08N.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_08N.Name = "CB_08N"
    Me.CB_08N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_08N.Size = New System.Drawing.Size(21, 23)
    Me.CB_08N.TabIndex = 459
    UltraToolTipInfo30.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_08N, UltraToolTipInfo30)
    Me.CB_08N.UseVisualStyleBackColor = True
    '
    'CB_08I
    '
    Me.CB_08I.iBSMerkmal01 = Nothing
    Me.CB_08I.iBSMerkmal02 = Nothing
    Me.CB_08I.Location = New System.Drawing.Point(245, 209)
    Me.CB_08I.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_08I.Name = "CB_08I"
    Me.CB_08I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_08I.Size = New System.Drawing.Size(21, 23)
    Me.CB_08I.TabIndex = 458
    UltraToolTipInfo31.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_08I, UltraToolTipInfo31)
    Me.CB_08I.UseVisualStyleBackColor = True
    '
    'CB_08P
    '
    Me.CB_08P.iBSMerkmal01 = Nothing
    Me.CB_08P.iBSMerkmal02 = Nothing
    Me.CB_08P.Location = New System.Drawing.Point(221, 209)
    Me.CB_08P.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_08P.Name = "CB_08P"
    Me.CB_08P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_08P.Size = New System.Drawing.Size(21, 23)
    Me.CB_08P.TabIndex = 457
    UltraToolTipInfo32.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_08P, UltraToolTipInfo32)
    Me.CB_08P.UseVisualStyleBackColor = True
    '
    'CB_081
    '
    Me.CB_081.iBSMerkmal01 = Nothing
    Me.CB_081.iBSMerkmal02 = Nothing
    Me.CB_081.Location = New System.Drawing.Point(197, 209)
    Me.CB_081.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_081.Name = "CB_081"
    Me.CB_081.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_081.Size = New System.Drawing.Size(21, 23)
    Me.CB_081.TabIndex = 456
    UltraToolTipInfo33.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_081, UltraToolTipInfo33)
    Me.CB_081.UseVisualStyleBackColor = True
    '
    'CB_082
    '
    Me.CB_082.iBSMerkmal01 = Nothing
    Me.CB_082.iBSMerkmal02 = Nothing
    Me.CB_082.Location = New System.Drawing.Point(173, 209)
    Me.CB_082.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_082.Name = "CB_082"
    Me.CB_082.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_082.Size = New System.Drawing.Size(21, 23)
    Me.CB_082.TabIndex = 455
    UltraToolTipInfo34.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_082, UltraToolTipInfo34)
    Me.CB_082.UseVisualStyleBackColor = True
    '
    'CB_083
    '
    Me.CB_083.iBSMerkmal01 = Nothing
    Me.CB_083.iBSMerkmal02 = Nothing
    Me.CB_083.Location = New System.Drawing.Point(149, 209)
    Me.CB_083.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_083.Name = "CB_083"
    Me.CB_083.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_083.Size = New System.Drawing.Size(21, 23)
    Me.CB_083.TabIndex = 454
    UltraToolTipInfo35.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_083, UltraToolTipInfo35)
    Me.CB_083.UseVisualStyleBackColor = True
    '
    'CB_084
    '
    Me.CB_084.iBSMerkmal01 = Nothing
    Me.CB_084.iBSMerkmal02 = Nothing
    Me.CB_084.Location = New System.Drawing.Point(125, 209)
    Me.CB_084.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_084.Name = "CB_084"
    Me.CB_084.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_084.Size = New System.Drawing.Size(21, 23)
    Me.CB_084.TabIndex = 453
    UltraToolTipInfo36.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_084, UltraToolTipInfo36)
    Me.CB_084.UseVisualStyleBackColor = True
    '
    'CB_085
    '
    Me.CB_085.iBSMerkmal01 = Nothing
    Me.CB_085.iBSMerkmal02 = Nothing
    Me.CB_085.Location = New System.Drawing.Point(101, 209)
    Me.CB_085.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_085.Name = "CB_085"
    Me.CB_085.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_085.Size = New System.Drawing.Size(21, 23)
    Me.CB_085.TabIndex = 452
    UltraToolTipInfo37.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_085, UltraToolTipInfo37)
    Me.CB_085.UseVisualStyleBackColor = True
    '
    'CB_09N
    '
    Me.CB_09N.iBSMerkmal01 = Nothing
    Me.CB_09N.iBSMerkmal02 = Nothing
    Me.CB_09N.Location = New System.Drawing.Point(319, 232)
    Me.CB_09N.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_09N.Name = "CB_09N"
    Me.CB_09N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_09N.Size = New System.Drawing.Size(21, 23)
    Me.CB_09N.TabIndex = 467
    UltraToolTipInfo38.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_09N, UltraToolTipInfo38)
    Me.CB_09N.UseVisualStyleBackColor = True
    '
    'CB_09I
    '
    Me.CB_09I.iBSMerkmal01 = Nothing
    Me.CB_09I.iBSMerkmal02 = Nothing
    Me.CB_09I.Location = New System.Drawing.Point(245, 232)
    Me.CB_09I.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_09I.Name = "CB_09I"
    Me.CB_09I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_09I.Size = New System.Drawing.Size(21, 23)
    Me.CB_09I.TabIndex = 466
    UltraToolTipInfo39.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_09I, UltraToolTipInfo39)
    Me.CB_09I.UseVisualStyleBackColor = True
    '
    'CB_09P
    '
    Me.CB_09P.iBSMerkmal01 = Nothing
    Me.CB_09P.iBSMerkmal02 = Nothing
    Me.CB_09P.Location = New System.Drawing.Point(221, 232)
    Me.CB_09P.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_09P.Name = "CB_09P"
    Me.CB_09P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_09P.Size = New System.Drawing.Size(21, 23)
    Me.CB_09P.TabIndex = 465
    UltraToolTipInfo40.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_09P, UltraToolTipInfo40)
    Me.CB_09P.UseVisualStyleBackColor = True
    '
    'CB_091
    '
    Me.CB_091.iBSMerkmal01 = Nothing
    Me.CB_091.iBSMerkmal02 = Nothing
    Me.CB_091.Location = New System.Drawing.Point(197, 232)
    Me.CB_091.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_091.Name = "CB_091"
    Me.CB_091.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_091.Size = New System.Drawing.Size(21, 23)
    Me.CB_091.TabIndex = 464
    UltraToolTipInfo41.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_091, UltraToolTipInfo41)
    Me.CB_091.UseVisualStyleBackColor = True
    '
    'CB_092
    '
    Me.CB_092.iBSMerkmal01 = Nothing
    Me.CB_092.iBSMerkmal02 = Nothing
    Me.CB_092.Location = New System.Drawing.Point(173, 232)
    Me.CB_092.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_092.Name = "CB_092"
    Me.CB_092.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_092.Size = New System.Drawing.Size(21, 23)
    Me.CB_092.TabIndex = 463
    UltraToolTipInfo42.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_092, UltraToolTipInfo42)
    Me.CB_092.UseVisualStyleBackColor = True
    '
    'CB_093
    '
    Me.CB_093.iBSMerkmal01 = Nothing
    Me.CB_093.iBSMerkmal02 = Nothing
    Me.CB_093.Location = New System.Drawing.Point(149, 232)
    Me.CB_093.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_093.Name = "CB_093"
    Me.CB_093.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_093.Size = New System.Drawing.Size(21, 23)
    Me.CB_093.TabIndex = 462
    UltraToolTipInfo43.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_093, UltraToolTipInfo43)
    Me.CB_093.UseVisualStyleBackColor = True
    '
    'CB_094
    '
    Me.CB_094.iBSMerkmal01 = Nothing
    Me.CB_094.iBSMerkmal02 = Nothing
    Me.CB_094.Location = New System.Drawing.Point(125, 232)
    Me.CB_094.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_094.Name = "CB_094"
    Me.CB_094.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_094.Size = New System.Drawing.Size(21, 23)
    Me.CB_094.TabIndex = 461
    UltraToolTipInfo44.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_094, UltraToolTipInfo44)
    Me.CB_094.UseVisualStyleBackColor = True
    '
    'CB_095
    '
    Me.CB_095.iBSMerkmal01 = Nothing
    Me.CB_095.iBSMerkmal02 = Nothing
    Me.CB_095.Location = New System.Drawing.Point(101, 232)
    Me.CB_095.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_095.Name = "CB_095"
    Me.CB_095.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_095.Size = New System.Drawing.Size(21, 23)
    Me.CB_095.TabIndex = 460
    UltraToolTipInfo45.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_095, UltraToolTipInfo45)
    Me.CB_095.UseVisualStyleBackColor = True
    '
    'CB_10N
    '
    Me.CB_10N.iBSMerkmal01 = Nothing
    Me.CB_10N.iBSMerkmal02 = Nothing
    Me.CB_10N.Location = New System.Drawing.Point(319, 255)
    Me.CB_10N.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_10N.Name = "CB_10N"
    Me.CB_10N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_10N.Size = New System.Drawing.Size(21, 23)
    Me.CB_10N.TabIndex = 475
    UltraToolTipInfo46.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_10N, UltraToolTipInfo46)
    Me.CB_10N.UseVisualStyleBackColor = True
    '
    'CB_10I
    '
    Me.CB_10I.iBSMerkmal01 = Nothing
    Me.CB_10I.iBSMerkmal02 = Nothing
    Me.CB_10I.Location = New System.Drawing.Point(245, 255)
    Me.CB_10I.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_10I.Name = "CB_10I"
    Me.CB_10I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_10I.Size = New System.Drawing.Size(21, 23)
    Me.CB_10I.TabIndex = 474
    UltraToolTipInfo47.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_10I, UltraToolTipInfo47)
    Me.CB_10I.UseVisualStyleBackColor = True
    '
    'CB_10P
    '
    Me.CB_10P.iBSMerkmal01 = Nothing
    Me.CB_10P.iBSMerkmal02 = Nothing
    Me.CB_10P.Location = New System.Drawing.Point(221, 255)
    Me.CB_10P.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_10P.Name = "CB_10P"
    Me.CB_10P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_10P.Size = New System.Drawing.Size(21, 23)
    Me.CB_10P.TabIndex = 473
    UltraToolTipInfo48.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_10P, UltraToolTipInfo48)
    Me.CB_10P.UseVisualStyleBackColor = True
    '
    'CB_101
    '
    Me.CB_101.iBSMerkmal01 = Nothing
    Me.CB_101.iBSMerkmal02 = Nothing
    Me.CB_101.Location = New System.Drawing.Point(197, 255)
    Me.CB_101.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_101.Name = "CB_101"
    Me.CB_101.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_101.Size = New System.Drawing.Size(21, 23)
    Me.CB_101.TabIndex = 472
    UltraToolTipInfo49.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_101, UltraToolTipInfo49)
    Me.CB_101.UseVisualStyleBackColor = True
    '
    'CB_102
    '
    Me.CB_102.iBSMerkmal01 = Nothing
    Me.CB_102.iBSMerkmal02 = Nothing
    Me.CB_102.Location = New System.Drawing.Point(173, 255)
    Me.CB_102.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_102.Name = "CB_102"
    Me.CB_102.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_102.Size = New System.Drawing.Size(21, 23)
    Me.CB_102.TabIndex = 471
    UltraToolTipInfo50.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_102, UltraToolTipInfo50)
    Me.CB_102.UseVisualStyleBackColor = True
    '
    'CB_103
    '
    Me.CB_103.iBSMerkmal01 = Nothing
    Me.CB_103.iBSMerkmal02 = Nothing
    Me.CB_103.Location = New System.Drawing.Point(149, 255)
    Me.CB_103.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_103.Name = "CB_103"
    Me.CB_103.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_103.Size = New System.Drawing.Size(21, 23)
    Me.CB_103.TabIndex = 470
    UltraToolTipInfo51.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_103, UltraToolTipInfo51)
    Me.CB_103.UseVisualStyleBackColor = True
    '
    'CB_104
    '
    Me.CB_104.iBSMerkmal01 = Nothing
    Me.CB_104.iBSMerkmal02 = Nothing
    Me.CB_104.Location = New System.Drawing.Point(125, 255)
    Me.CB_104.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_104.Name = "CB_104"
    Me.CB_104.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_104.Size = New System.Drawing.Size(21, 23)
    Me.CB_104.TabIndex = 469
    UltraToolTipInfo52.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_104, UltraToolTipInfo52)
    Me.CB_104.UseVisualStyleBackColor = True
    '
    'CB_105
    '
    Me.CB_105.iBSMerkmal01 = Nothing
    Me.CB_105.iBSMerkmal02 = Nothing
    Me.CB_105.Location = New System.Drawing.Point(101, 255)
    Me.CB_105.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_105.Name = "CB_105"
    Me.CB_105.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_105.Size = New System.Drawing.Size(21, 23)
    Me.CB_105.TabIndex = 468
    UltraToolTipInfo53.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_105, UltraToolTipInfo53)
    Me.CB_105.UseVisualStyleBackColor = True
    '
    'MUSTER
    '
    Me.MUSTER.AutoSize = False
    Me.MUSTER.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MUSTER.iBSAutoSelect = True
    Me.MUSTER.iBSFNr = 0
    Me.MUSTER.iBSMerkmal01 = Nothing
    Me.MUSTER.iBSMerkmal02 = Nothing
    Me.MUSTER.iBSPruefStatus = Nothing
    Me.MUSTER.iBSSMOD_ok = False
    Me.MUSTER.Location = New System.Drawing.Point(106, 532)
    Me.MUSTER.Margin = New System.Windows.Forms.Padding(4)
    Me.MUSTER.MaxLength = 15
    Me.MUSTER.Multiline = True
    Me.MUSTER.Name = "MUSTER"
    Me.MUSTER.ReadOnly = True
    Me.MUSTER.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
    Me.MUSTER.Size = New System.Drawing.Size(230, 25)
    Me.MUSTER.TabIndex = 821
    UltraToolTipInfo54.ToolTipText = "Klicken Sie in der Spalte OZ eine Ordnungszahl an"
    Me.UTOOLTIP.SetUltraToolTip(Me.MUSTER, UltraToolTipInfo54)
    Me.MUSTER.WordWrap = False
    '
    'CB_11N
    '
    Me.CB_11N.iBSMerkmal01 = Nothing
    Me.CB_11N.iBSMerkmal02 = Nothing
    Me.CB_11N.Location = New System.Drawing.Point(319, 278)
    Me.CB_11N.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_11N.Name = "CB_11N"
    Me.CB_11N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_11N.Size = New System.Drawing.Size(21, 23)
    Me.CB_11N.TabIndex = 830
    UltraToolTipInfo55.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_11N, UltraToolTipInfo55)
    Me.CB_11N.UseVisualStyleBackColor = True
    '
    'CB_11I
    '
    Me.CB_11I.iBSMerkmal01 = Nothing
    Me.CB_11I.iBSMerkmal02 = Nothing
    Me.CB_11I.Location = New System.Drawing.Point(245, 278)
    Me.CB_11I.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_11I.Name = "CB_11I"
    Me.CB_11I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_11I.Size = New System.Drawing.Size(21, 23)
    Me.CB_11I.TabIndex = 829
    UltraToolTipInfo56.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_11I, UltraToolTipInfo56)
    Me.CB_11I.UseVisualStyleBackColor = True
    '
    'CB_11P
    '
    Me.CB_11P.iBSMerkmal01 = Nothing
    Me.CB_11P.iBSMerkmal02 = Nothing
    Me.CB_11P.Location = New System.Drawing.Point(221, 278)
    Me.CB_11P.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_11P.Name = "CB_11P"
    Me.CB_11P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_11P.Size = New System.Drawing.Size(21, 23)
    Me.CB_11P.TabIndex = 828
    UltraToolTipInfo57.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_11P, UltraToolTipInfo57)
    Me.CB_11P.UseVisualStyleBackColor = True
    '
    'CB_111
    '
    Me.CB_111.iBSMerkmal01 = Nothing
    Me.CB_111.iBSMerkmal02 = Nothing
    Me.CB_111.Location = New System.Drawing.Point(197, 278)
    Me.CB_111.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_111.Name = "CB_111"
    Me.CB_111.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_111.Size = New System.Drawing.Size(21, 23)
    Me.CB_111.TabIndex = 827
    UltraToolTipInfo58.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
    Me.UTOOLTIP.SetUltraToolTip(Me.CB_111, UltraToolTipInfo58)
    Me.CB_111.UseVisualStyleBackColor = True
    '
    'CB_112
    '
    Me.CB_112.iBSMerkmal01 = Nothing
    Me.CB_112.iBSMerkmal02 = Nothing
    Me.CB_112.Location = New System.Drawing.Point(173, 278)
    Me.CB_112.Margin = New System.Windows.Forms.Padding(4)
    Me.CB_112.Name = "CB_112"
    Me.CB_112.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.CB_112.Size = New System.Drawing.Size(21, 23)
    Me.CB_112.TabIndex = 826
  End Sub

End Class
