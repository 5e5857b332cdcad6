Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim UltraToolTipInfo88 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo90 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo91 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo92 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo93 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo94 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo95 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo96 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo97 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo98 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo99 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo100 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo101 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo102 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo103 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo104 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo105 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo106 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo107 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo108 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo109 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo110 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo111 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo112 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo113 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo114 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo115 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo116 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo117 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in den Index der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo118 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Positionsnummer der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo119 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 1 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo120 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 2 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo121 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 3 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo122 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 4 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo123 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Übertrag in die Stufe 5 der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo132 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab dieser Zeile werden die Positionen eingelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo133 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bis zu dieser Zeile werden die Positionen eingelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        UltraToolTipInfo88.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_112, UltraToolTipInfo88)
        Me.CB_112.UseVisualStyleBackColor = True
        Me.CB_113.iBSMerkmal01 = Nothing
        Me.CB_113.iBSMerkmal02 = Nothing
        Me.CB_113.Location = New System.Drawing.Point(149, 278)
        Me.CB_113.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_113.Name = "CB_113"
        Me.CB_113.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_113.Size = New System.Drawing.Size(21, 23)
        Me.CB_113.TabIndex = 825
        UltraToolTipInfo89.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_113, UltraToolTipInfo89)
        Me.CB_113.UseVisualStyleBackColor = True
        Me.CB_114.iBSMerkmal01 = Nothing
        Me.CB_114.iBSMerkmal02 = Nothing
        Me.CB_114.Location = New System.Drawing.Point(125, 278)
        Me.CB_114.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_114.Name = "CB_114"
        Me.CB_114.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_114.Size = New System.Drawing.Size(21, 23)
        Me.CB_114.TabIndex = 824
        UltraToolTipInfo90.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_114, UltraToolTipInfo90)
        Me.CB_114.UseVisualStyleBackColor = True
        Me.CB_115.iBSMerkmal01 = Nothing
        Me.CB_115.iBSMerkmal02 = Nothing
        Me.CB_115.Location = New System.Drawing.Point(101, 278)
        Me.CB_115.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_115.Name = "CB_115"
        Me.CB_115.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_115.Size = New System.Drawing.Size(21, 23)
        Me.CB_115.TabIndex = 823
        UltraToolTipInfo91.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_115, UltraToolTipInfo91)
        Me.CB_115.UseVisualStyleBackColor = True
        Me.CB_12N.iBSMerkmal01 = Nothing
        Me.CB_12N.iBSMerkmal02 = Nothing
        Me.CB_12N.Location = New System.Drawing.Point(319, 301)
        Me.CB_12N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_12N.Name = "CB_12N"
        Me.CB_12N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_12N.Size = New System.Drawing.Size(21, 23)
        Me.CB_12N.TabIndex = 838
        UltraToolTipInfo92.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_12N, UltraToolTipInfo92)
        Me.CB_12N.UseVisualStyleBackColor = True
        Me.CB_12I.iBSMerkmal01 = Nothing
        Me.CB_12I.iBSMerkmal02 = Nothing
        Me.CB_12I.Location = New System.Drawing.Point(245, 301)
        Me.CB_12I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_12I.Name = "CB_12I"
        Me.CB_12I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_12I.Size = New System.Drawing.Size(21, 23)
        Me.CB_12I.TabIndex = 837
        UltraToolTipInfo93.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_12I, UltraToolTipInfo93)
        Me.CB_12I.UseVisualStyleBackColor = True
        Me.CB_12P.iBSMerkmal01 = Nothing
        Me.CB_12P.iBSMerkmal02 = Nothing
        Me.CB_12P.Location = New System.Drawing.Point(221, 301)
        Me.CB_12P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_12P.Name = "CB_12P"
        Me.CB_12P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_12P.Size = New System.Drawing.Size(21, 23)
        Me.CB_12P.TabIndex = 836
        UltraToolTipInfo94.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_12P, UltraToolTipInfo94)
        Me.CB_12P.UseVisualStyleBackColor = True
        Me.CB_121.iBSMerkmal01 = Nothing
        Me.CB_121.iBSMerkmal02 = Nothing
        Me.CB_121.Location = New System.Drawing.Point(197, 301)
        Me.CB_121.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_121.Name = "CB_121"
        Me.CB_121.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_121.Size = New System.Drawing.Size(21, 23)
        Me.CB_121.TabIndex = 835
        UltraToolTipInfo95.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_121, UltraToolTipInfo95)
        Me.CB_121.UseVisualStyleBackColor = True
        Me.CB_122.iBSMerkmal01 = Nothing
        Me.CB_122.iBSMerkmal02 = Nothing
        Me.CB_122.Location = New System.Drawing.Point(173, 301)
        Me.CB_122.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_122.Name = "CB_122"
        Me.CB_122.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_122.Size = New System.Drawing.Size(21, 23)
        Me.CB_122.TabIndex = 834
        UltraToolTipInfo96.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_122, UltraToolTipInfo96)
        Me.CB_122.UseVisualStyleBackColor = True
        Me.CB_123.iBSMerkmal01 = Nothing
        Me.CB_123.iBSMerkmal02 = Nothing
        Me.CB_123.Location = New System.Drawing.Point(149, 301)
        Me.CB_123.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_123.Name = "CB_123"
        Me.CB_123.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_123.Size = New System.Drawing.Size(21, 23)
        Me.CB_123.TabIndex = 833
        UltraToolTipInfo97.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_123, UltraToolTipInfo97)
        Me.CB_123.UseVisualStyleBackColor = True
        Me.CB_124.iBSMerkmal01 = Nothing
        Me.CB_124.iBSMerkmal02 = Nothing
        Me.CB_124.Location = New System.Drawing.Point(125, 301)
        Me.CB_124.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_124.Name = "CB_124"
        Me.CB_124.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_124.Size = New System.Drawing.Size(21, 23)
        Me.CB_124.TabIndex = 832
        UltraToolTipInfo98.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_124, UltraToolTipInfo98)
        Me.CB_124.UseVisualStyleBackColor = True
        Me.CB_125.iBSMerkmal01 = Nothing
        Me.CB_125.iBSMerkmal02 = Nothing
        Me.CB_125.Location = New System.Drawing.Point(101, 301)
        Me.CB_125.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_125.Name = "CB_125"
        Me.CB_125.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_125.Size = New System.Drawing.Size(21, 23)
        Me.CB_125.TabIndex = 831
        UltraToolTipInfo99.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_125, UltraToolTipInfo99)
        Me.CB_125.UseVisualStyleBackColor = True
        Me.CB_13N.iBSMerkmal01 = Nothing
        Me.CB_13N.iBSMerkmal02 = Nothing
        Me.CB_13N.Location = New System.Drawing.Point(319, 324)
        Me.CB_13N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_13N.Name = "CB_13N"
        Me.CB_13N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_13N.Size = New System.Drawing.Size(21, 23)
        Me.CB_13N.TabIndex = 846
        UltraToolTipInfo100.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_13N, UltraToolTipInfo100)
        Me.CB_13N.UseVisualStyleBackColor = True
        Me.CB_13I.iBSMerkmal01 = Nothing
        Me.CB_13I.iBSMerkmal02 = Nothing
        Me.CB_13I.Location = New System.Drawing.Point(245, 324)
        Me.CB_13I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_13I.Name = "CB_13I"
        Me.CB_13I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_13I.Size = New System.Drawing.Size(21, 23)
        Me.CB_13I.TabIndex = 845
        UltraToolTipInfo101.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_13I, UltraToolTipInfo101)
        Me.CB_13I.UseVisualStyleBackColor = True
        Me.CB_13P.iBSMerkmal01 = Nothing
        Me.CB_13P.iBSMerkmal02 = Nothing
        Me.CB_13P.Location = New System.Drawing.Point(221, 324)
        Me.CB_13P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_13P.Name = "CB_13P"
        Me.CB_13P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_13P.Size = New System.Drawing.Size(21, 23)
        Me.CB_13P.TabIndex = 844
        UltraToolTipInfo102.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_13P, UltraToolTipInfo102)
        Me.CB_13P.UseVisualStyleBackColor = True
        Me.CB_131.iBSMerkmal01 = Nothing
        Me.CB_131.iBSMerkmal02 = Nothing
        Me.CB_131.Location = New System.Drawing.Point(197, 324)
        Me.CB_131.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_131.Name = "CB_131"
        Me.CB_131.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_131.Size = New System.Drawing.Size(21, 23)
        Me.CB_131.TabIndex = 843
        UltraToolTipInfo103.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_131, UltraToolTipInfo103)
        Me.CB_131.UseVisualStyleBackColor = True
        Me.CB_132.iBSMerkmal01 = Nothing
        Me.CB_132.iBSMerkmal02 = Nothing
        Me.CB_132.Location = New System.Drawing.Point(173, 324)
        Me.CB_132.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_132.Name = "CB_132"
        Me.CB_132.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_132.Size = New System.Drawing.Size(21, 23)
        Me.CB_132.TabIndex = 842
        UltraToolTipInfo104.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_132, UltraToolTipInfo104)
        Me.CB_132.UseVisualStyleBackColor = True
        Me.CB_133.iBSMerkmal01 = Nothing
        Me.CB_133.iBSMerkmal02 = Nothing
        Me.CB_133.Location = New System.Drawing.Point(149, 324)
        Me.CB_133.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_133.Name = "CB_133"
        Me.CB_133.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_133.Size = New System.Drawing.Size(21, 23)
        Me.CB_133.TabIndex = 841
        UltraToolTipInfo105.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_133, UltraToolTipInfo105)
        Me.CB_133.UseVisualStyleBackColor = True
        Me.CB_134.iBSMerkmal01 = Nothing
        Me.CB_134.iBSMerkmal02 = Nothing
        Me.CB_134.Location = New System.Drawing.Point(125, 324)
        Me.CB_134.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_134.Name = "CB_134"
        Me.CB_134.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_134.Size = New System.Drawing.Size(21, 23)
        Me.CB_134.TabIndex = 840
        UltraToolTipInfo106.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_134, UltraToolTipInfo106)
        Me.CB_134.UseVisualStyleBackColor = True
        Me.CB_135.iBSMerkmal01 = Nothing
        Me.CB_135.iBSMerkmal02 = Nothing
        Me.CB_135.Location = New System.Drawing.Point(101, 324)
        Me.CB_135.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_135.Name = "CB_135"
        Me.CB_135.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_135.Size = New System.Drawing.Size(21, 23)
        Me.CB_135.TabIndex = 839
        UltraToolTipInfo107.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_135, UltraToolTipInfo107)
        Me.CB_135.UseVisualStyleBackColor = True
        Me.CB_14I.iBSMerkmal01 = Nothing
        Me.CB_14I.iBSMerkmal02 = Nothing
        Me.CB_14I.Location = New System.Drawing.Point(245, 347)
        Me.CB_14I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_14I.Name = "CB_14I"
        Me.CB_14I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_14I.Size = New System.Drawing.Size(21, 23)
        Me.CB_14I.TabIndex = 853
        UltraToolTipInfo108.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_14I, UltraToolTipInfo108)
        Me.CB_14I.UseVisualStyleBackColor = True
        Me.CB_14P.iBSMerkmal01 = Nothing
        Me.CB_14P.iBSMerkmal02 = Nothing
        Me.CB_14P.Location = New System.Drawing.Point(221, 347)
        Me.CB_14P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_14P.Name = "CB_14P"
        Me.CB_14P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_14P.Size = New System.Drawing.Size(21, 23)
        Me.CB_14P.TabIndex = 852
        UltraToolTipInfo109.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_14P, UltraToolTipInfo109)
        Me.CB_14P.UseVisualStyleBackColor = True
        Me.CB_141.iBSMerkmal01 = Nothing
        Me.CB_141.iBSMerkmal02 = Nothing
        Me.CB_141.Location = New System.Drawing.Point(197, 347)
        Me.CB_141.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_141.Name = "CB_141"
        Me.CB_141.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_141.Size = New System.Drawing.Size(21, 23)
        Me.CB_141.TabIndex = 851
        UltraToolTipInfo110.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_141, UltraToolTipInfo110)
        Me.CB_141.UseVisualStyleBackColor = True
        Me.CB_142.iBSMerkmal01 = Nothing
        Me.CB_142.iBSMerkmal02 = Nothing
        Me.CB_142.Location = New System.Drawing.Point(173, 347)
        Me.CB_142.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_142.Name = "CB_142"
        Me.CB_142.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_142.Size = New System.Drawing.Size(21, 23)
        Me.CB_142.TabIndex = 850
        UltraToolTipInfo111.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_142, UltraToolTipInfo111)
        Me.CB_142.UseVisualStyleBackColor = True
        Me.CB_143.iBSMerkmal01 = Nothing
        Me.CB_143.iBSMerkmal02 = Nothing
        Me.CB_143.Location = New System.Drawing.Point(149, 347)
        Me.CB_143.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_143.Name = "CB_143"
        Me.CB_143.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_143.Size = New System.Drawing.Size(21, 23)
        Me.CB_143.TabIndex = 849
        UltraToolTipInfo112.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_143, UltraToolTipInfo112)
        Me.CB_143.UseVisualStyleBackColor = True
        Me.CB_144.iBSMerkmal01 = Nothing
        Me.CB_144.iBSMerkmal02 = Nothing
        Me.CB_144.Location = New System.Drawing.Point(125, 347)
        Me.CB_144.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_144.Name = "CB_144"
        Me.CB_144.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_144.Size = New System.Drawing.Size(21, 23)
        Me.CB_144.TabIndex = 848
        UltraToolTipInfo113.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_144, UltraToolTipInfo113)
        Me.CB_144.UseVisualStyleBackColor = True
        Me.CB_145.iBSMerkmal01 = Nothing
        Me.CB_145.iBSMerkmal02 = Nothing
        Me.CB_145.Location = New System.Drawing.Point(101, 347)
        Me.CB_145.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_145.Name = "CB_145"
        Me.CB_145.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_145.Size = New System.Drawing.Size(21, 23)
        Me.CB_145.TabIndex = 847
        UltraToolTipInfo114.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_145, UltraToolTipInfo114)
        Me.CB_145.UseVisualStyleBackColor = True
        Me.CB_14N.iBSMerkmal01 = Nothing
        Me.CB_14N.iBSMerkmal02 = Nothing
        Me.CB_14N.Location = New System.Drawing.Point(319, 347)
        Me.CB_14N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_14N.Name = "CB_14N"
        Me.CB_14N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_14N.Size = New System.Drawing.Size(21, 23)
        Me.CB_14N.TabIndex = 854
        UltraToolTipInfo115.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_14N, UltraToolTipInfo115)
        Me.CB_14N.UseVisualStyleBackColor = True
        Me.CB_15N.iBSMerkmal01 = Nothing
        Me.CB_15N.iBSMerkmal02 = Nothing
        Me.CB_15N.Location = New System.Drawing.Point(319, 370)
        Me.CB_15N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_15N.Name = "CB_15N"
        Me.CB_15N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_15N.Size = New System.Drawing.Size(21, 23)
        Me.CB_15N.TabIndex = 862
        UltraToolTipInfo116.ToolTipText = "Aktiviert: Diese Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_15N, UltraToolTipInfo116)
        Me.CB_15N.UseVisualStyleBackColor = True
        Me.CB_15I.iBSMerkmal01 = Nothing
        Me.CB_15I.iBSMerkmal02 = Nothing
        Me.CB_15I.Location = New System.Drawing.Point(245, 370)
        Me.CB_15I.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_15I.Name = "CB_15I"
        Me.CB_15I.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_15I.Size = New System.Drawing.Size(21, 23)
        Me.CB_15I.TabIndex = 861
        UltraToolTipInfo117.ToolTipText = "Aktiviert: Übertrag in den Index der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_15I, UltraToolTipInfo117)
        Me.CB_15I.UseVisualStyleBackColor = True
        Me.CB_15P.iBSMerkmal01 = Nothing
        Me.CB_15P.iBSMerkmal02 = Nothing
        Me.CB_15P.Location = New System.Drawing.Point(221, 370)
        Me.CB_15P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_15P.Name = "CB_15P"
        Me.CB_15P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_15P.Size = New System.Drawing.Size(21, 23)
        Me.CB_15P.TabIndex = 860
        UltraToolTipInfo118.ToolTipText = "Aktiviert: Übertrag in die Positionsnummer der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_15P, UltraToolTipInfo118)
        Me.CB_15P.UseVisualStyleBackColor = True
        Me.CB_151.iBSMerkmal01 = Nothing
        Me.CB_151.iBSMerkmal02 = Nothing
        Me.CB_151.Location = New System.Drawing.Point(197, 370)
        Me.CB_151.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_151.Name = "CB_151"
        Me.CB_151.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_151.Size = New System.Drawing.Size(21, 23)
        Me.CB_151.TabIndex = 859
        UltraToolTipInfo119.ToolTipText = "Aktiviert: Übertrag in die Stufe 1 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_151, UltraToolTipInfo119)
        Me.CB_151.UseVisualStyleBackColor = True
        Me.CB_152.iBSMerkmal01 = Nothing
        Me.CB_152.iBSMerkmal02 = Nothing
        Me.CB_152.Location = New System.Drawing.Point(173, 370)
        Me.CB_152.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_152.Name = "CB_152"
        Me.CB_152.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_152.Size = New System.Drawing.Size(21, 23)
        Me.CB_152.TabIndex = 858
        UltraToolTipInfo120.ToolTipText = "Aktiviert: Übertrag in die Stufe 2 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_152, UltraToolTipInfo120)
        Me.CB_152.UseVisualStyleBackColor = True
        Me.CB_153.iBSMerkmal01 = Nothing
        Me.CB_153.iBSMerkmal02 = Nothing
        Me.CB_153.Location = New System.Drawing.Point(149, 370)
        Me.CB_153.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_153.Name = "CB_153"
        Me.CB_153.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_153.Size = New System.Drawing.Size(21, 23)
        Me.CB_153.TabIndex = 857
        UltraToolTipInfo121.ToolTipText = "Aktiviert: Übertrag in die Stufe 3 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_153, UltraToolTipInfo121)
        Me.CB_153.UseVisualStyleBackColor = True
        Me.CB_154.iBSMerkmal01 = Nothing
        Me.CB_154.iBSMerkmal02 = Nothing
        Me.CB_154.Location = New System.Drawing.Point(125, 370)
        Me.CB_154.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_154.Name = "CB_154"
        Me.CB_154.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_154.Size = New System.Drawing.Size(21, 23)
        Me.CB_154.TabIndex = 856
        UltraToolTipInfo122.ToolTipText = "Aktiviert: Übertrag in die Stufe 4 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_154, UltraToolTipInfo122)
        Me.CB_154.UseVisualStyleBackColor = True
        Me.CB_155.iBSMerkmal01 = Nothing
        Me.CB_155.iBSMerkmal02 = Nothing
        Me.CB_155.Location = New System.Drawing.Point(101, 370)
        Me.CB_155.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_155.Name = "CB_155"
        Me.CB_155.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_155.Size = New System.Drawing.Size(21, 23)
        Me.CB_155.TabIndex = 855
        UltraToolTipInfo123.ToolTipText = "Aktiviert: Übertrag in die Stufe 5 der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_155, UltraToolTipInfo123)
        Me.CB_155.UseVisualStyleBackColor = True
        Me.EIN_VON.iBSAutoSelect = True
        Me.EIN_VON.iBSFNr = 0
        Me.EIN_VON.iBSMerkmal01 = Nothing
        Me.EIN_VON.iBSMerkmal02 = Nothing
        Me.EIN_VON.iBSPruefStatus = Nothing
        Me.EIN_VON.iBSSMOD_ok = False
        Me.EIN_VON.Location = New System.Drawing.Point(106, 557)
        Me.EIN_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.EIN_VON.MaskInput = "nnnnnn"
        Me.EIN_VON.MinValue = 0
        Me.EIN_VON.Name = "EIN_VON"
        Me.EIN_VON.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EIN_VON.Size = New System.Drawing.Size(64, 21)
        Me.EIN_VON.TabIndex = 863
        Me.EIN_VON.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo132.ToolTipText = "Ab dieser Zeile werden die Positionen eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.EIN_VON, UltraToolTipInfo132)
        Me.EIN_BIS.iBSAutoSelect = True
        Me.EIN_BIS.iBSFNr = 0
        Me.EIN_BIS.iBSMerkmal01 = Nothing
        Me.EIN_BIS.iBSMerkmal02 = Nothing
        Me.EIN_BIS.iBSPruefStatus = Nothing
        Me.EIN_BIS.iBSSMOD_ok = False
        Me.EIN_BIS.Location = New System.Drawing.Point(174, 557)
        Me.EIN_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.EIN_BIS.MaskInput = "nnnnnn"
        Me.EIN_BIS.MinValue = 0
        Me.EIN_BIS.Name = "EIN_BIS"
        Me.EIN_BIS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EIN_BIS.Size = New System.Drawing.Size(64, 21)
        Me.EIN_BIS.TabIndex = 864
        Me.EIN_BIS.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo133.ToolTipText = "Bis zu dieser Zeile werden die Positionen eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.EIN_BIS, UltraToolTipInfo133)
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(153, 172)
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(152, 26)
        Me.cnm218_Rechner.Text = "Rechner"
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(152, 26)
        Me.cnm218_Editor.Text = "Editor"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(152, 26)
        Me.cnm_CUT.Text = "Ausschneiden"
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(152, 26)
        Me.cnm_COPY.Text = "Kopieren"
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(152, 26)
        Me.cnm_PASTE.Text = "Einfügen"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(149, 6)
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(152, 26)
        Me.tsmFernwartung.Text = "Fernwartung"
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1188)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(878, 888)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 3
        Me.F7.Text = "F7: Ende"
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1348, 830)
        Me.Panel1.TabIndex = 295
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.EXANZ)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.GB_ITM)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.GB_Calvavel)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.GB_NEU)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.B_EXCEL)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_EIN)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1344, 828)
        Me.SPLITTER_VER.SplitterDistance = 850
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 284
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Appearance154.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EXANZ.DisplayLayout.Appearance = Appearance154
        Me.EXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance155.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance155.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance155.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance155.BorderColor = System.Drawing.SystemColors.Window
        Me.EXANZ.DisplayLayout.GroupByBox.Appearance = Appearance155
        Appearance156.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance156
        Me.EXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance157.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance157.BackColor2 = System.Drawing.SystemColors.Control
        Appearance157.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance157.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance157
        Me.EXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.EXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance158.BackColor = System.Drawing.SystemColors.Window
        Appearance158.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance158
        Appearance159.BackColor = System.Drawing.SystemColors.Highlight
        Appearance159.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance159
        Me.EXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance160.BackColor = System.Drawing.SystemColors.Window
        Me.EXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance160
        Appearance161.BorderColor = System.Drawing.Color.Silver
        Appearance161.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EXANZ.DisplayLayout.Override.CellAppearance = Appearance161
        Me.EXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance162.BackColor = System.Drawing.SystemColors.Control
        Appearance162.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance162.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance162.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance162.BorderColor = System.Drawing.SystemColors.Window
        Me.EXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance162
        Appearance163.TextHAlignAsString = "Left"
        Me.EXANZ.DisplayLayout.Override.HeaderAppearance = Appearance163
        Me.EXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance164.BackColor = System.Drawing.SystemColors.Window
        Appearance164.BorderColor = System.Drawing.Color.Silver
        Me.EXANZ.DisplayLayout.Override.RowAppearance = Appearance164
        Me.EXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance165.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance165
        Me.EXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EXANZ.iBSHilfe_Einsprung = Nothing
        Me.EXANZ.iBSMerkmal01 = Nothing
        Me.EXANZ.iBSMerkmal02 = Nothing
        Me.EXANZ.Location = New System.Drawing.Point(150, 273)
        Me.EXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.EXANZ.Name = "EXANZ"
        Me.EXANZ.Size = New System.Drawing.Size(213, 261)
        Me.EXANZ.TabIndex = 942
        Me.EXANZ.Visible = False
        Appearance166.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GB_ITM.Appearance = Appearance166
        Me.GB_ITM.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangleRounded
        Me.GB_ITM.Controls.Add(Me.CB_ZUWACHS)
        Me.GB_ITM.Controls.Add(Me.ITM_TIN)
        Me.GB_ITM.Controls.Add(Me.IBSLabel49)
        Me.GB_ITM.Controls.Add(Me.LB_SP4)
        Me.GB_ITM.Controls.Add(Me.LB_SP1)
        Me.GB_ITM.Controls.Add(Me.ITM_BEZ)
        Me.GB_ITM.Controls.Add(Me.ITM_ANR)
        Me.GB_ITM.Controls.Add(Me.IBSLabel48)
        Me.GB_ITM.Controls.Add(Me.ITM_NR)
        Me.GB_ITM.Controls.Add(Me.IBSLabel51)
    End Sub
End Class
