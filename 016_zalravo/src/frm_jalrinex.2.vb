Imports System.Data.OleDb
Imports System.Xml
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Data.OracleClient

Imports System.Math


Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_jalrinex))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.tb_version = New System.Windows.Forms.TextBox
        Me.tb_date = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Tb_time = New System.Windows.Forms.TextBox
        Me.tb_we = New System.Windows.Forms.TextBox
        Me.tb_proj_bez = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tb_proj_kuerzel = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.tb_dp = New System.Windows.Forms.TextBox
        Me.tb_BoQ_Art = New System.Windows.Forms.TextBox
        Me.tb_BoQ_Name = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tb_MWST = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.tb_Version_vom = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.tb_pfad = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmd_suchen = New System.Windows.Forms.Button
        Me.Dialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Stufen_Pos_Grid = New System.Windows.Forms.DataGridView
        Me.tb_ozm = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lb_firma = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.bt_S_P = New System.Windows.Forms.Button
        Me.tb_stufen = New System.Windows.Forms.TextBox
        Me.bt_jalrinex_info = New System.Windows.Forms.Button
        Me.bt_hardcopy = New System.Windows.Forms.Button
        Me.tb_firma = New System.Windows.Forms.TextBox
        Me.tb_projekt_nummer = New System.Windows.Forms.TextBox
        Me.tb_vorlauf = New System.Windows.Forms.TextBox
        Me.Tb_submissions_zeit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tb_submissions_datum = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tb_posart = New System.Windows.Forms.TextBox
        Me.bt_ende = New System.Windows.Forms.Button
        Me.lb_ep_anteile = New System.Windows.Forms.Label
        Me.cb_ep_anteile = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.bt_close = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.tb_cat = New System.Windows.Forms.TextBox
        Me.tb_Vergabenummer = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.tb_pos_in_db = New System.Windows.Forms.TextBox
        Me.tb_oz = New System.Windows.Forms.TextBox
        Me.lb_oz = New System.Windows.Forms.Label
        Me.LB_Zeile = New System.Windows.Forms.Label
        Me.TB_Zeile = New System.Windows.Forms.TextBox
        CType(Me.Stufen_Pos_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "XML-Dateien|*.xml|Gaeb-2000XML|*.X81|Gaeb-2000XML|*.X82|Gaeb-2000XML|*.X83|Gaeb-2" & _
            "000XML|*.X86"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Version :"
        '
        'tb_version
        '
        Me.tb_version.Location = New System.Drawing.Point(92, 44)
        Me.tb_version.Name = "tb_version"
        Me.tb_version.ReadOnly = True
        Me.tb_version.Size = New System.Drawing.Size(31, 20)
        Me.tb_version.TabIndex = 7
        '
        'tb_date
        '
        Me.tb_date.Location = New System.Drawing.Point(843, 43)
        Me.tb_date.Name = "tb_date"
        Me.tb_date.ReadOnly = True
        Me.tb_date.Size = New System.Drawing.Size(67, 20)
        Me.tb_date.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(795, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Datum :"
        '
        'Tb_time
        '
        Me.Tb_time.Location = New System.Drawing.Point(922, 43)
        Me.Tb_time.Name = "Tb_time"
        Me.Tb_time.ReadOnly = True
        Me.Tb_time.Size = New System.Drawing.Size(58, 20)
        Me.Tb_time.TabIndex = 13
        '
        'tb_we
        '
        Me.tb_we.Location = New System.Drawing.Point(1047, 71)
        Me.tb_we.Name = "tb_we"
        Me.tb_we.ReadOnly = True
        Me.tb_we.Size = New System.Drawing.Size(44, 20)
        Me.tb_we.TabIndex = 26
        '
        'tb_proj_bez
        '
        Me.tb_proj_bez.BackColor = System.Drawing.SystemColors.Control
        Me.tb_proj_bez.Location = New System.Drawing.Point(470, 15)
        Me.tb_proj_bez.Name = "tb_proj_bez"
        Me.tb_proj_bez.ReadOnly = True
        Me.tb_proj_bez.Size = New System.Drawing.Size(332, 20)
        Me.tb_proj_bez.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(384, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Bezeichnung :"
        '
        'tb_proj_kuerzel
        '
        Me.tb_proj_kuerzel.Location = New System.Drawing.Point(636, 43)
        Me.tb_proj_kuerzel.Name = "tb_proj_kuerzel"
        Me.tb_proj_kuerzel.ReadOnly = True
        Me.tb_proj_kuerzel.Size = New System.Drawing.Size(130, 20)
        Me.tb_proj_kuerzel.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(590, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Kürzel :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Daten-Phase :"
        '
        'tb_dp
        '
        Me.tb_dp.Location = New System.Drawing.Point(92, 71)
        Me.tb_dp.Name = "tb_dp"
        Me.tb_dp.ReadOnly = True
        Me.tb_dp.Size = New System.Drawing.Size(31, 20)
        Me.tb_dp.TabIndex = 19
        '
        'tb_BoQ_Art
        '
        Me.tb_BoQ_Art.Location = New System.Drawing.Point(843, 15)
        Me.tb_BoQ_Art.Name = "tb_BoQ_Art"
        Me.tb_BoQ_Art.ReadOnly = True
        Me.tb_BoQ_Art.Size = New System.Drawing.Size(284, 20)
        Me.tb_BoQ_Art.TabIndex = 3
        '
        'tb_BoQ_Name
        '
        Me.tb_BoQ_Name.Location = New System.Drawing.Point(1047, 43)
        Me.tb_BoQ_Name.Name = "tb_BoQ_Name"
        Me.tb_BoQ_Name.ReadOnly = True
        Me.tb_BoQ_Name.Size = New System.Drawing.Size(80, 20)
        Me.tb_BoQ_Name.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(1001, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Name :"
        '
        'tb_MWST
        '
        Me.tb_MWST.Location = New System.Drawing.Point(1155, 71)
        Me.tb_MWST.Name = "tb_MWST"
        Me.tb_MWST.ReadOnly = True
        Me.tb_MWST.Size = New System.Drawing.Size(44, 20)
        Me.tb_MWST.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(810, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Typ :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(1111, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "MwSt :"
        '
        'tb_Version_vom
        '
        Me.tb_Version_vom.Location = New System.Drawing.Point(181, 44)
        Me.tb_Version_vom.Name = "tb_Version_vom"
        Me.tb_Version_vom.ReadOnly = True
        Me.tb_Version_vom.Size = New System.Drawing.Size(51, 20)
        Me.tb_Version_vom.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(146, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "vom :"
        '
        'tb_pfad
        '
        Me.tb_pfad.Enabled = False
        Me.tb_pfad.Location = New System.Drawing.Point(85, 112)
        Me.tb_pfad.Name = "tb_pfad"
        Me.tb_pfad.ReadOnly = True
        Me.tb_pfad.Size = New System.Drawing.Size(124, 20)
        Me.tb_pfad.TabIndex = 27
        Me.tb_pfad.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 115)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Pfadname:"
        Me.Label14.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(910, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "/"
        '
        'cmd_suchen
        '
        Me.cmd_suchen.Location = New System.Drawing.Point(204, 112)
        Me.cmd_suchen.Name = "cmd_suchen"
        Me.cmd_suchen.Size = New System.Drawing.Size(19, 24)
        Me.cmd_suchen.TabIndex = 35
        Me.cmd_suchen.Text = "?"
        Me.cmd_suchen.Visible = False
        '
        'Dialog1
        '
        Me.Dialog1.FileName = "OpenFileDialog1"
        '
        'Stufen_Pos_Grid
        '
        Me.Stufen_Pos_Grid.AllowUserToAddRows = False
        Me.Stufen_Pos_Grid.AllowUserToDeleteRows = False
        Me.Stufen_Pos_Grid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Stufen_Pos_Grid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Stufen_Pos_Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Stufen_Pos_Grid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.Stufen_Pos_Grid.Location = New System.Drawing.Point(2, 103)
        Me.Stufen_Pos_Grid.Name = "Stufen_Pos_Grid"
        Me.Stufen_Pos_Grid.Size = New System.Drawing.Size(1287, 530)
        Me.Stufen_Pos_Grid.TabIndex = 2
        '
        'tb_ozm
        '
        Me.tb_ozm.Location = New System.Drawing.Point(470, 71)
        Me.tb_ozm.Name = "tb_ozm"
        Me.tb_ozm.ReadOnly = True
        Me.tb_ozm.Size = New System.Drawing.Size(78, 20)
        Me.tb_ozm.TabIndex = 22
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(399, 75)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(73, 13)
        Me.Label23.TabIndex = 54
        Me.Label23.Text = "OZ-Maske :"
        '
        'lb_firma
        '
        Me.lb_firma.AutoSize = True
        Me.lb_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_firma.Location = New System.Drawing.Point(39, 22)
        Me.lb_firma.Name = "lb_firma"
        Me.lb_firma.Size = New System.Drawing.Size(57, 13)
        Me.lb_firma.TabIndex = 63
        Me.lb_firma.Text = "Firma    :"
        Me.ToolTip1.SetToolTip(Me.lb_firma, "In diese Firma  werden die Daten(Projekt, Stufen und Positionen eingelesen.")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(129, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 13)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "Projekt :"
        Me.ToolTip1.SetToolTip(Me.Label15, "In dieses Projekt werden die Daten(Projekt, Stufen und Positionen eingelesen.")
        '
        'bt_S_P
        '
        Me.bt_S_P.Location = New System.Drawing.Point(293, 14)
        Me.bt_S_P.Name = "bt_S_P"
        Me.bt_S_P.Size = New System.Drawing.Size(37, 21)
        Me.bt_S_P.TabIndex = 19
        Me.bt_S_P.Text = "S/P"
        Me.ToolTip1.SetToolTip(Me.bt_S_P, "Ändert die Sortierung der Spalte Typ (S=Stufe P=Position) 1. ""S"" / 2. ""P"" / 3. ""S/" & _
                "P""-->  mehrmals drücken.")
        Me.bt_S_P.UseVisualStyleBackColor = True
        '
        'tb_stufen
        '
        Me.tb_stufen.Location = New System.Drawing.Point(1269, 14)
        Me.tb_stufen.Name = "tb_stufen"
        Me.tb_stufen.ReadOnly = True
        Me.tb_stufen.Size = New System.Drawing.Size(21, 20)
        Me.tb_stufen.TabIndex = 6
        Me.tb_stufen.Visible = False
        '
        'bt_jalrinex_info
        '
        Me.bt_jalrinex_info.Image = CType(resources.GetObject("bt_jalrinex_info.Image"), System.Drawing.Image)
        Me.bt_jalrinex_info.Location = New System.Drawing.Point(336, 14)
        Me.bt_jalrinex_info.Name = "bt_jalrinex_info"
        Me.bt_jalrinex_info.Size = New System.Drawing.Size(30, 24)
        Me.bt_jalrinex_info.TabIndex = 0
        '
        'bt_hardcopy
        '
        Me.bt_hardcopy.Image = CType(resources.GetObject("bt_hardcopy.Image"), System.Drawing.Image)
        Me.bt_hardcopy.Location = New System.Drawing.Point(1133, 40)
        Me.bt_hardcopy.Name = "bt_hardcopy"
        Me.bt_hardcopy.Size = New System.Drawing.Size(30, 24)
        Me.bt_hardcopy.TabIndex = 15
        '
        'tb_firma
        '
        Me.tb_firma.BackColor = System.Drawing.SystemColors.Control
        Me.tb_firma.Location = New System.Drawing.Point(92, 16)
        Me.tb_firma.Name = "tb_firma"
        Me.tb_firma.ReadOnly = True
        Me.tb_firma.Size = New System.Drawing.Size(31, 20)
        Me.tb_firma.TabIndex = 0
        '
        'tb_projekt_nummer
        '
        Me.tb_projekt_nummer.BackColor = System.Drawing.SystemColors.Control
        Me.tb_projekt_nummer.Location = New System.Drawing.Point(181, 16)
        Me.tb_projekt_nummer.Name = "tb_projekt_nummer"
        Me.tb_projekt_nummer.ReadOnly = True
        Me.tb_projekt_nummer.Size = New System.Drawing.Size(90, 20)
        Me.tb_projekt_nummer.TabIndex = 1
        '
        'tb_vorlauf
        '
        Me.tb_vorlauf.Location = New System.Drawing.Point(1155, 14)
        Me.tb_vorlauf.Name = "tb_vorlauf"
        Me.tb_vorlauf.ReadOnly = True
        Me.tb_vorlauf.Size = New System.Drawing.Size(49, 20)
        Me.tb_vorlauf.TabIndex = 4
        Me.tb_vorlauf.Visible = False
        '
        'Tb_submissions_zeit
        '
        Me.Tb_submissions_zeit.Location = New System.Drawing.Point(922, 71)
        Me.Tb_submissions_zeit.Name = "Tb_submissions_zeit"
        Me.Tb_submissions_zeit.ReadOnly = True
        Me.Tb_submissions_zeit.Size = New System.Drawing.Size(58, 20)
        Me.Tb_submissions_zeit.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(910, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "/"
        '
        'tb_submissions_datum
        '
        Me.tb_submissions_datum.Location = New System.Drawing.Point(843, 71)
        Me.tb_submissions_datum.Name = "tb_submissions_datum"
        Me.tb_submissions_datum.ReadOnly = True
        Me.tb_submissions_datum.Size = New System.Drawing.Size(67, 20)
        Me.tb_submissions_datum.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(768, 75)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Submission :"
        '
        'tb_posart
        '
        Me.tb_posart.Location = New System.Drawing.Point(1212, 14)
        Me.tb_posart.Name = "tb_posart"
        Me.tb_posart.ReadOnly = True
        Me.tb_posart.Size = New System.Drawing.Size(51, 20)
        Me.tb_posart.TabIndex = 5
        Me.tb_posart.Visible = False
        '
        'bt_ende
        '
        Me.bt_ende.BackColor = System.Drawing.Color.LightGreen
        Me.bt_ende.Location = New System.Drawing.Point(1207, 37)
        Me.bt_ende.Name = "bt_ende"
        Me.bt_ende.Size = New System.Drawing.Size(83, 54)
        Me.bt_ende.TabIndex = 17
        Me.bt_ende.Text = "Positionen in das Projekt schreiben"
        Me.bt_ende.UseVisualStyleBackColor = False
        Me.bt_ende.Visible = False
        '
        'lb_ep_anteile
        '
        Me.lb_ep_anteile.AutoSize = True
        Me.lb_ep_anteile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_ep_anteile.Location = New System.Drawing.Point(566, 74)
        Me.lb_ep_anteile.Name = "lb_ep_anteile"
        Me.lb_ep_anteile.Size = New System.Drawing.Size(74, 13)
        Me.lb_ep_anteile.TabIndex = 72
        Me.lb_ep_anteile.Text = "EP-Anteile :"
        Me.lb_ep_anteile.Visible = False
        '
        'cb_ep_anteile
        '
        Me.cb_ep_anteile.FormattingEnabled = True
        Me.cb_ep_anteile.Location = New System.Drawing.Point(636, 70)
        Me.cb_ep_anteile.Name = "cb_ep_anteile"
        Me.cb_ep_anteile.Size = New System.Drawing.Size(130, 21)
        Me.cb_ep_anteile.TabIndex = 23
        Me.cb_ep_anteile.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(982, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 13)
        Me.Label13.TabIndex = 74
        Me.Label13.Text = "Währung :"
        '
        'bt_close
        '
        Me.bt_close.Image = CType(resources.GetObject("bt_close.Image"), System.Drawing.Image)
        Me.bt_close.Location = New System.Drawing.Point(1169, 40)
        Me.bt_close.Name = "bt_close"
        Me.bt_close.Size = New System.Drawing.Size(30, 24)
        Me.bt_close.TabIndex = 16
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(442, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 76
        Me.Label16.Text = "Art :"
        '
        'tb_cat
        '
        Me.tb_cat.Location = New System.Drawing.Point(470, 43)
        Me.tb_cat.Name = "tb_cat"
        Me.tb_cat.ReadOnly = True
        Me.tb_cat.Size = New System.Drawing.Size(114, 20)
        Me.tb_cat.TabIndex = 10
        '
        'tb_Vergabenummer
        '
        Me.tb_Vergabenummer.Location = New System.Drawing.Point(336, 44)
        Me.tb_Vergabenummer.Name = "tb_Vergabenummer"
        Me.tb_Vergabenummer.ReadOnly = True
        Me.tb_Vergabenummer.Size = New System.Drawing.Size(79, 20)
        Me.tb_Vergabenummer.TabIndex = 9
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(264, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 13)
        Me.Label17.TabIndex = 82
        Me.Label17.Text = "Vergabenr :"
        '
        'tb_pos_in_db
        '
        Me.tb_pos_in_db.BackColor = System.Drawing.Color.Red
        Me.tb_pos_in_db.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_pos_in_db.Location = New System.Drawing.Point(1207, 41)
        Me.tb_pos_in_db.Multiline = True
        Me.tb_pos_in_db.Name = "tb_pos_in_db"
        Me.tb_pos_in_db.ReadOnly = True
        Me.tb_pos_in_db.Size = New System.Drawing.Size(82, 44)
        Me.tb_pos_in_db.TabIndex = 18
        Me.tb_pos_in_db.Text = "Positionen werden geschrieben"
        Me.tb_pos_in_db.Visible = False
        '
        'tb_oz
        '
        Me.tb_oz.BackColor = System.Drawing.SystemColors.Control
        Me.tb_oz.Location = New System.Drawing.Point(189, 598)
        Me.tb_oz.Name = "tb_oz"
        Me.tb_oz.Size = New System.Drawing.Size(100, 20)
        Me.tb_oz.TabIndex = 20
        '
        'lb_oz
        '
        Me.lb_oz.AutoSize = True
        Me.lb_oz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_oz.Location = New System.Drawing.Point(104, 602)
        Me.lb_oz.Name = "lb_oz"
        Me.lb_oz.Size = New System.Drawing.Size(82, 13)
        Me.lb_oz.TabIndex = 86
        Me.lb_oz.Text = "Aktuelle OZ :"
        '
        'LB_Zeile
        '
        Me.LB_Zeile.AutoSize = True
        Me.LB_Zeile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Zeile.Location = New System.Drawing.Point(-1, 602)
        Me.LB_Zeile.Name = "LB_Zeile"
        Me.LB_Zeile.Size = New System.Drawing.Size(43, 13)
        Me.LB_Zeile.TabIndex = 87
        Me.LB_Zeile.Text = "Zeile :"
        '
        'TB_Zeile
        '
        Me.TB_Zeile.BackColor = System.Drawing.SystemColors.Control
        Me.TB_Zeile.Location = New System.Drawing.Point(41, 598)
        Me.TB_Zeile.Name = "TB_Zeile"
        Me.TB_Zeile.Size = New System.Drawing.Size(57, 20)
        Me.TB_Zeile.TabIndex = 21
        '
        'frm_jalrinex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1293, 645)
        Me.Controls.Add(Me.TB_Zeile)
        Me.Controls.Add(Me.LB_Zeile)
        Me.Controls.Add(Me.tb_MWST)
        Me.Controls.Add(Me.tb_oz)
        Me.Controls.Add(Me.lb_oz)
        Me.Controls.Add(Me.tb_Vergabenummer)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.tb_cat)
        Me.Controls.Add(Me.bt_close)
        Me.Controls.Add(Me.cb_ep_anteile)
        Me.Controls.Add(Me.tb_posart)
        Me.Controls.Add(Me.Tb_submissions_zeit)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tb_submissions_datum)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.tb_vorlauf)
        Me.Controls.Add(Me.tb_firma)
        Me.Controls.Add(Me.lb_firma)
        Me.Controls.Add(Me.tb_projekt_nummer)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.bt_S_P)
        Me.Controls.Add(Me.bt_hardcopy)
        Me.Controls.Add(Me.bt_jalrinex_info)
        Me.Controls.Add(Me.tb_stufen)
        Me.Controls.Add(Me.tb_ozm)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmd_suchen)
        Me.Controls.Add(Me.tb_pfad)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.tb_Version_vom)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tb_BoQ_Art)
        Me.Controls.Add(Me.tb_BoQ_Name)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.tb_dp)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tb_we)
        Me.Controls.Add(Me.tb_proj_bez)
        Me.Controls.Add(Me.tb_proj_kuerzel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Tb_time)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tb_date)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tb_version)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bt_ende)
        Me.Controls.Add(Me.tb_pos_in_db)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lb_ep_anteile)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Stufen_Pos_Grid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_jalrinex"
        Me.Text = "Projektdaten aus GAEB 2000 - XML Datei  in die  Tellerio - Bauauftragsrechnung im" & _
            "portieren"
        CType(Me.Stufen_Pos_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
