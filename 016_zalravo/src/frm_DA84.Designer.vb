<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DA84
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_DA84))
        Me.tb_proj_bez = New System.Windows.Forms.TextBox
        Me.tb_firma = New System.Windows.Forms.TextBox
        Me.lb_firma = New System.Windows.Forms.Label
        Me.tb_projekt_nummer = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GB_ZEP = New System.Windows.Forms.GroupBox
        Me.CB_EP_Loe = New System.Windows.Forms.CheckBox
        Me.CB_FAKT_EP = New System.Windows.Forms.CheckBox
        Me.CB_ZEP = New System.Windows.Forms.CheckBox
        Me.RB_EP_POS = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.BT_ADRESSE = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.COB_SUB_VORH = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.COB_GEW = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.RB_EP_GEW = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TB_EKT_Faktor = New System.Windows.Forms.TextBox
        Me.TB_EKT_TEXT = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.RB_EP_EKT = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.COB_Koart = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TB_TL = New System.Windows.Forms.TextBox
        Me.TB_EKT = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.bt_einlesen = New System.Windows.Forms.Button
        Me.bt_abbruch = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GB_ZEP.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tb_proj_bez
        '
        Me.tb_proj_bez.BackColor = System.Drawing.SystemColors.Menu
        Me.tb_proj_bez.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_proj_bez.Enabled = False
        Me.tb_proj_bez.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_proj_bez.Location = New System.Drawing.Point(243, 12)
        Me.tb_proj_bez.Name = "tb_proj_bez"
        Me.tb_proj_bez.Size = New System.Drawing.Size(430, 20)
        Me.tb_proj_bez.TabIndex = 85
        '
        'tb_firma
        '
        Me.tb_firma.BackColor = System.Drawing.SystemColors.Menu
        Me.tb_firma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_firma.Enabled = False
        Me.tb_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_firma.Location = New System.Drawing.Point(62, 12)
        Me.tb_firma.Name = "tb_firma"
        Me.tb_firma.Size = New System.Drawing.Size(31, 20)
        Me.tb_firma.TabIndex = 84
        '
        'lb_firma
        '
        Me.lb_firma.AutoSize = True
        Me.lb_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_firma.Location = New System.Drawing.Point(12, 15)
        Me.lb_firma.Name = "lb_firma"
        Me.lb_firma.Size = New System.Drawing.Size(49, 13)
        Me.lb_firma.TabIndex = 83
        Me.lb_firma.Text = "Firma  :"
        '
        'tb_projekt_nummer
        '
        Me.tb_projekt_nummer.BackColor = System.Drawing.SystemColors.Menu
        Me.tb_projekt_nummer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_projekt_nummer.Enabled = False
        Me.tb_projekt_nummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_projekt_nummer.Location = New System.Drawing.Point(154, 12)
        Me.tb_projekt_nummer.Name = "tb_projekt_nummer"
        Me.tb_projekt_nummer.Size = New System.Drawing.Size(83, 20)
        Me.tb_projekt_nummer.TabIndex = 82
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(102, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "Projekt :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GB_ZEP)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(658, 261)
        Me.GroupBox1.TabIndex = 86
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Wohin sollen die Einheitspreise (EP's) aus der DA84 übernommen werden?"
        '
        'GB_ZEP
        '
        Me.GB_ZEP.Controls.Add(Me.CB_EP_Loe)
        Me.GB_ZEP.Controls.Add(Me.CB_FAKT_EP)
        Me.GB_ZEP.Controls.Add(Me.CB_ZEP)
        Me.GB_ZEP.Controls.Add(Me.RB_EP_POS)
        Me.GB_ZEP.Location = New System.Drawing.Point(11, 105)
        Me.GB_ZEP.Name = "GB_ZEP"
        Me.GB_ZEP.Size = New System.Drawing.Size(641, 59)
        Me.GB_ZEP.TabIndex = 90
        Me.GB_ZEP.TabStop = False
        '
        'CB_EP_Loe
        '
        Me.CB_EP_Loe.AutoSize = True
        Me.CB_EP_Loe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_EP_Loe.Location = New System.Drawing.Point(430, 31)
        Me.CB_EP_Loe.Name = "CB_EP_Loe"
        Me.CB_EP_Loe.Size = New System.Drawing.Size(203, 17)
        Me.CB_EP_Loe.TabIndex = 5
        Me.CB_EP_Loe.Text = "EP löschen, wenn vorhanden ?"
        Me.CB_EP_Loe.UseVisualStyleBackColor = True
        '
        'CB_FAKT_EP
        '
        Me.CB_FAKT_EP.AutoSize = True
        Me.CB_FAKT_EP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_FAKT_EP.Location = New System.Drawing.Point(217, 31)
        Me.CB_FAKT_EP.Name = "CB_FAKT_EP"
        Me.CB_FAKT_EP.Size = New System.Drawing.Size(180, 17)
        Me.CB_FAKT_EP.TabIndex = 4
        Me.CB_FAKT_EP.Text = "EP als Faktura-EP einlesen"
        Me.CB_FAKT_EP.UseVisualStyleBackColor = True
        '
        'CB_ZEP
        '
        Me.CB_ZEP.AutoSize = True
        Me.CB_ZEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ZEP.Location = New System.Drawing.Point(28, 31)
        Me.CB_ZEP.Name = "CB_ZEP"
        Me.CB_ZEP.Size = New System.Drawing.Size(158, 17)
        Me.CB_ZEP.TabIndex = 3
        Me.CB_ZEP.Text = "EP als Ziel-EP einlesen"
        Me.CB_ZEP.UseVisualStyleBackColor = True
        '
        'RB_EP_POS
        '
        Me.RB_EP_POS.AutoSize = True
        Me.RB_EP_POS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_EP_POS.Location = New System.Drawing.Point(11, 8)
        Me.RB_EP_POS.Name = "RB_EP_POS"
        Me.RB_EP_POS.Size = New System.Drawing.Size(149, 17)
        Me.RB_EP_POS.TabIndex = 0
        Me.RB_EP_POS.TabStop = True
        Me.RB_EP_POS.Text = "EP in die Position einlesen"
        Me.RB_EP_POS.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.BT_ADRESSE)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.COB_SUB_VORH)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.COB_GEW)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.RB_EP_GEW)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(641, 87)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        '
        'BT_ADRESSE
        '
        Me.BT_ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_ADRESSE.Location = New System.Drawing.Point(487, 28)
        Me.BT_ADRESSE.Name = "BT_ADRESSE"
        Me.BT_ADRESSE.Size = New System.Drawing.Size(141, 26)
        Me.BT_ADRESSE.TabIndex = 96
        Me.BT_ADRESSE.Text = "aus Adressverwaltung"
        Me.BT_ADRESSE.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(313, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(168, 13)
        Me.Label8.TabIndex = 95
        Me.Label8.Text = "Für neuen Subunternehmer :"
        '
        'COB_SUB_VORH
        '
        Me.COB_SUB_VORH.FormattingEnabled = True
        Me.COB_SUB_VORH.Location = New System.Drawing.Point(175, 56)
        Me.COB_SUB_VORH.Name = "COB_SUB_VORH"
        Me.COB_SUB_VORH.Size = New System.Drawing.Size(111, 21)
        Me.COB_SUB_VORH.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.COB_SUB_VORH, "Fürt diesen im Projekt vorhandenen Subunternehmer werden die Sub-Preise übernomme" & _
                "n.")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(37, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 13)
        Me.Label6.TabIndex = 93
        Me.Label6.Text = "Für vorh. Subuntern. :"
        '
        'COB_GEW
        '
        Me.COB_GEW.FormattingEnabled = True
        Me.COB_GEW.Location = New System.Drawing.Point(175, 32)
        Me.COB_GEW.Name = "COB_GEW"
        Me.COB_GEW.Size = New System.Drawing.Size(111, 21)
        Me.COB_GEW.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.COB_GEW, "In diese Kostenart werden die Sub-Preise übernommen.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(37, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 13)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "In Gewerk einlesen :"
        '
        'RB_EP_GEW
        '
        Me.RB_EP_GEW.AutoSize = True
        Me.RB_EP_GEW.Location = New System.Drawing.Point(11, 9)
        Me.RB_EP_GEW.Name = "RB_EP_GEW"
        Me.RB_EP_GEW.Size = New System.Drawing.Size(213, 17)
        Me.RB_EP_GEW.TabIndex = 90
        Me.RB_EP_GEW.TabStop = True
        Me.RB_EP_GEW.Text = "EP in ein Gewerk als Sub-Preis einlesen"
        Me.RB_EP_GEW.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TB_EKT_Faktor)
        Me.GroupBox2.Controls.Add(Me.TB_EKT_TEXT)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.RB_EP_EKT)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.COB_Koart)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TB_TL)
        Me.GroupBox2.Controls.Add(Me.TB_EKT)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 159)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(641, 96)
        Me.GroupBox2.TabIndex = 91
        Me.GroupBox2.TabStop = False
        '
        'TB_EKT_Faktor
        '
        Me.TB_EKT_Faktor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_EKT_Faktor.Location = New System.Drawing.Point(501, 70)
        Me.TB_EKT_Faktor.Name = "TB_EKT_Faktor"
        Me.TB_EKT_Faktor.Size = New System.Drawing.Size(115, 20)
        Me.TB_EKT_Faktor.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.TB_EKT_Faktor, "Nummer 1...999 der Teilleistung, in die der EKT miot dem Sub-Preis eingelesen wer" & _
                "den soll")
        '
        'TB_EKT_TEXT
        '
        Me.TB_EKT_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_EKT_TEXT.Location = New System.Drawing.Point(178, 69)
        Me.TB_EKT_TEXT.Name = "TB_EKT_TEXT"
        Me.TB_EKT_TEXT.Size = New System.Drawing.Size(218, 20)
        Me.TB_EKT_TEXT.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.TB_EKT_TEXT, "Nummer 1...999 der Teilleistung, in die der EKT miot dem Sub-Preis eingelesen wer" & _
                "den soll")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(402, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Faktor EKT :"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(37, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Übergabetext EKT :"
        '
        'RB_EP_EKT
        '
        Me.RB_EP_EKT.AutoSize = True
        Me.RB_EP_EKT.Location = New System.Drawing.Point(11, 13)
        Me.RB_EP_EKT.Name = "RB_EP_EKT"
        Me.RB_EP_EKT.Size = New System.Drawing.Size(171, 17)
        Me.RB_EP_EKT.TabIndex = 1
        Me.RB_EP_EKT.TabStop = True
        Me.RB_EP_EKT.Text = "EP als EKT in eine TL einlesen"
        Me.RB_EP_EKT.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(543, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "/Ekt "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(37, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "In Kostenart einlesen :"
        '
        'COB_Koart
        '
        Me.COB_Koart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COB_Koart.FormattingEnabled = True
        Me.COB_Koart.Location = New System.Drawing.Point(178, 45)
        Me.COB_Koart.Name = "COB_Koart"
        Me.COB_Koart.Size = New System.Drawing.Size(111, 21)
        Me.COB_Koart.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.COB_Koart, "In diese Kostenart werden die Sub-Preise übernommen.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(360, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "In TL/Ekt einlesen :"
        '
        'TB_TL
        '
        Me.TB_TL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_TL.Location = New System.Drawing.Point(501, 46)
        Me.TB_TL.Name = "TB_TL"
        Me.TB_TL.Size = New System.Drawing.Size(36, 20)
        Me.TB_TL.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.TB_TL, "Nummer 1...999 der Teilleistung, in die der EKT miot dem Sub-Preis eingelesen wer" & _
                "den soll")
        '
        'TB_EKT
        '
        Me.TB_EKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_EKT.Location = New System.Drawing.Point(580, 46)
        Me.TB_EKT.Name = "TB_EKT"
        Me.TB_EKT.Size = New System.Drawing.Size(36, 20)
        Me.TB_EKT.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TB_EKT, "Nummer 1...999 des EKT, in den der Sub-Preis eingelesen werden soll.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(297, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 17
        '
        'bt_einlesen
        '
        Me.bt_einlesen.Location = New System.Drawing.Point(569, 318)
        Me.bt_einlesen.Name = "bt_einlesen"
        Me.bt_einlesen.Size = New System.Drawing.Size(107, 29)
        Me.bt_einlesen.TabIndex = 87
        Me.bt_einlesen.Text = "Einlesen"
        Me.bt_einlesen.UseVisualStyleBackColor = True
        '
        'bt_abbruch
        '
        Me.bt_abbruch.Location = New System.Drawing.Point(444, 318)
        Me.bt_abbruch.Name = "bt_abbruch"
        Me.bt_abbruch.Size = New System.Drawing.Size(119, 29)
        Me.bt_abbruch.TabIndex = 88
        Me.bt_abbruch.Text = "Abbruch"
        Me.bt_abbruch.UseVisualStyleBackColor = True
        '
        'frm_DA84
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 354)
        Me.Controls.Add(Me.bt_abbruch)
        Me.Controls.Add(Me.bt_einlesen)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tb_proj_bez)
        Me.Controls.Add(Me.tb_firma)
        Me.Controls.Add(Me.lb_firma)
        Me.Controls.Add(Me.tb_projekt_nummer)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_DA84"
        Me.Text = "Gaeb 2000 XML Datenart 84 einlesen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB_ZEP.ResumeLayout(False)
        Me.GB_ZEP.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tb_proj_bez As System.Windows.Forms.TextBox
    Friend WithEvents tb_firma As System.Windows.Forms.TextBox
    Friend WithEvents lb_firma As System.Windows.Forms.Label
    Friend WithEvents tb_projekt_nummer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_FAKT_EP As System.Windows.Forms.CheckBox
    Friend WithEvents CB_ZEP As System.Windows.Forms.CheckBox
    Friend WithEvents RB_EP_EKT As System.Windows.Forms.RadioButton
    Friend WithEvents RB_EP_POS As System.Windows.Forms.RadioButton
    Friend WithEvents TB_EKT As System.Windows.Forms.TextBox
    Friend WithEvents TB_TL As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents COB_Koart As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CB_EP_Loe As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents bt_einlesen As System.Windows.Forms.Button
    Friend WithEvents bt_abbruch As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GB_ZEP As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BT_ADRESSE As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents COB_SUB_VORH As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents COB_GEW As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RB_EP_GEW As System.Windows.Forms.RadioButton
    Friend WithEvents TB_EKT_TEXT As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TB_EKT_Faktor As System.Windows.Forms.TextBox

    Private buttonPanel As New System.Windows.Forms.Panel()
    Private WithEvents songsDataGridView As New System.Windows.Forms.DataGridView()
    Private WithEvents addNewRowButton As New System.Windows.Forms.Button()
    Private WithEvents deleteRowButton As New System.Windows.Forms.Button()


End Class
